Imports SLBasicFunction
Imports Xunit

Public Class BasicFunctionTests
    <Fact>
    Public Sub GetMAndGetPWithoutSeparator()
        ' With no separator given, the cut is at the last backslash: GetM keeps what follows it
        ' and GetP what precedes it, the backslash itself dropped.
        Assert.Equal("12.txt", BasicFunction.GetM("C:\test\p\12.txt"))
        Assert.Equal("C:\test\p", BasicFunction.GetP("C:\test\p\12.txt"))
        Assert.Equal("", BasicFunction.GetM("name"))
        Assert.Equal("name", BasicFunction.GetP("name"))
        ' Only the last dot counts, so "a.b.txt" gives "txt" rather than "b.txt".
        Assert.Equal("txt", BasicFunction.GetM("a.b.txt", "."))
    End Sub

    <Fact>
    Public Sub CompleteStringCyclesTheFill()
        ' Padding goes on the left, cycled from the fill; "7" needs two characters, which come out
        ' as "ba". Text already long enough, or a length of 0, is returned as is.
        Assert.Equal("ba7", BasicFunction.CompleteString("7", 3, "ab"))
        Assert.Equal("1234", BasicFunction.CompleteString("1234", 3, "0"))
        Assert.Equal("7", BasicFunction.CompleteString("7", 0, "0"))
    End Sub

    <Fact>
    Public Sub TransformLengthUnits()
        Assert.Equal("1023B", BasicFunction.TransformLength(1023))
        Assert.Equal("2Kb", BasicFunction.TransformLength(2048))
        ' 5000000 / 1048576 is about 4.768, shown to two decimals; whole results such as 2 and 1
        ' carry no decimals.
        Assert.Equal("4.77Mb", BasicFunction.TransformLength(5000000))
        Assert.Equal("1Gb", BasicFunction.TransformLength(1024L * 1024 * 1024))
    End Sub

    <Fact>
    Public Sub ExchangeLettersTogglesLettersOnly()
        Assert.Equal("Ab1 c-", New ValvoNia.ExchangeLettersReplaceSLFunction(Nothing, Nothing).HandlingFunction_Replace("aB1 C-"))
    End Sub

    <Fact>
    Public Sub GetEncodingReadsByteOrderMarks()
        Dim f = IO.Path.GetTempFileName
        Try
            ' The two bytes FF FE alone are enough for Unicode, but FF FE followed by FF 00 is
            ' expected to fall back to Default, as is an incomplete UTF-8 mark.
            Dim cases = New Dictionary(Of Byte(), Text.Encoding) From {
                {New Byte() {&HFE, &HFF, 0, 65}, Text.Encoding.BigEndianUnicode},
                {New Byte() {&HFF, &HFE, 65, 0}, Text.Encoding.Unicode},
                {New Byte() {&HFF, &HFE}, Text.Encoding.Unicode},
                {New Byte() {&HFF, &HFE, &HFF, 0}, Text.Encoding.Default},
                {New Byte() {&HEF, &HBB, &HBF, 65}, Text.Encoding.UTF8},
                {New Byte() {&HEF, &HBB}, Text.Encoding.Default},
                {New Byte() {65}, Text.Encoding.Default}}
            For Each c In cases
                IO.File.WriteAllBytes(f, c.Key)
                Assert.Equal(c.Value, BasicFunction.GetEncoding(f))
            Next
            ' A file another program holds open for reading only is still read.
            Using held As New IO.FileStream(f, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                Assert.Equal(Text.Encoding.Default, BasicFunction.GetEncoding(f))
            End Using
        Finally
            IO.File.Delete(f)
        End Try
    End Sub
End Class
