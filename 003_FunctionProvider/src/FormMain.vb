Imports System.IO
Imports System.CodeDom.Compiler


''' <summary>
''' Loads VB source from a file into an editor, lets the user save the edited text, gathers assembly
''' references, and compiles the text into a DLL with VBCodeProvider. Load lists the .vb files in
''' the startup folder, and selecting one goes through LinkCodePath_LinkClicked. That same read
''' routine serves the combo, the browse link and the path link, while LinkCodeSave_LinkClicked does
''' the same for saving. Generation fills an AssemblyInfo template from the metadata fields and
''' merges it into the source before compiling. IsLoading is the only shared state, and it only
''' mutes the success boxes.
''' </summary>
Public Class FormMain

    Private IsLoading As Boolean = False

    Private Sub FormMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Selecting index 0 below fires SelectedIndexChanged and loads the file at once. This flag
        ' keeps the success boxes quiet during Load, but read errors still show.
        IsLoading = True
        For Each item As String In Directory.GetFiles(Application.StartupPath)
            ' The GetM result is lowercased before it is compared, so a return of "VB" also
            ' matches.
            Dim Extension As String = SLBasicFunction.BasicFunction.GetM(item, ".").ToLower
            If Extension = "vb" Then
                ComboCodePath.Items.Add(item)
            End If
        Next
        If ComboCodePath.Items.Count > 0 Then
            ComboCodePath.SelectedIndex = 0
        End If
        ' This default is a folder, not a file, and the save routine writes to whatever path this
        ' box holds, so a file name must be chosen or typed before saving.
        TextCodeSave.Text = Application.StartupPath & "\SaveCode"
        ComboGenerateLanguage.SelectedIndex = 0
        IsLoading = False
    End Sub

    Private Sub ButtonExit_Click(sender As Object, e As EventArgs) Handles ButtonExit.Click
        Application.Exit()
    End Sub

    Private Sub LinkCodeView_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkCodeView.LinkClicked
        If OpenCodePath.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ComboCodePath.Text = OpenCodePath.FileName
            ' The read routine is reused directly with a Nothing event argument, which it never
            ' reads.
            LinkCodePath_LinkClicked(LinkCodePath, Nothing)
        End If
    End Sub

    Private Sub ComboCodePath_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboCodePath.SelectedIndexChanged
        LinkCodePath_LinkClicked(LinkCodePath, Nothing)
    End Sub

    Private Sub LinkCodePath_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkCodePath.LinkClicked
        Try
            ' Any failure, including an empty or missing path, lands in the Catch below and leaves
            ' the editor text unchanged.
            TextCode.Text = File.ReadAllText(ComboCodePath.Text)
            If Not IsLoading Then
                MsgBox("文件导入成功！")
            End If
        Catch ex As Exception
            MsgBox("路径不正确或不能读取文件，请重试！")
        End Try

    End Sub

    Private Sub LinkCodeViewS_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkCodeViewS.LinkClicked
        Dim Language As Integer = ComboGenerateLanguage.SelectedIndex
        If Language = 0 Then
            ' The filter and default name are set only for index 0, so any other index keeps the
            ' dialog's previous settings.
            SaveCodePath.Filter = "vb代码文件(*.vb)|*.vb"
            SaveCodePath.FileName = "Save.vb"
        End If
        SaveCodePath.InitialDirectory = Application.StartupPath & "\SaveCode"
        If SaveCodePath.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextCodeSave.Text = SaveCodePath.FileName
            LinkCodeSave_LinkClicked(LinkCodeSave, Nothing)
        End If
    End Sub

    Private Sub LinkCodeSave_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkCodeSave.LinkClicked
        Try
            ' WriteAllText creates the file or overwrites an existing one with the editor text.
            File.WriteAllText(TextCodeSave.Text, TextCode.Text)
            If Not IsLoading Then
                MsgBox("文件保存成功！")
            End If
        Catch ex As Exception
            MsgBox("路径不正确或不能读取文件，请重试！")
        End Try
    End Sub

    Private Sub LinkReferenceAdd_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkReferenceAdd.LinkClicked
        TextReference.Text = TextReference.Text.Trim
        If TextReference.Text <> "" Then
            ' Blank input is skipped, but the same reference can be added twice.
            ListReference.Items.Add(TextReference.Text)
        End If
    End Sub

    Private Sub LinkReferenceRemove_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkReferenceRemove.LinkClicked
        ' Remove drops the first item equal to the selection, so with duplicate references an
        ' earlier copy goes first.
        ListReference.Items.Remove(ListReference.SelectedItem)
    End Sub

    Private Sub ButtonGenerate_Click(sender As Object, e As EventArgs) Handles ButtonGenerate.Click
        ' 代码生成
        Dim Provider As New Microsoft.VisualBasic.VBCodeProvider
        Dim Parameters As New CompilerParameters
        Parameters.MainClass = "RenameFunction"
        Dim Results As CompilerResults
        Dim Code As String
        For Each item As String In ListReference.Items
            ' Each list entry is passed exactly as typed, for example "System.Windows.Forms.dll".
            Parameters.ReferencedAssemblies.Add(item)
        Next
        ' The library is written next to the program and named from TextDllName.
        Parameters.OutputAssembly = Application.StartupPath & "\" & TextDllName.Text & ".dll"
        ' False makes the output a library rather than an executable.
        Parameters.GenerateExecutable = False
        Dim Language As Integer = ComboGenerateLanguage.SelectedIndex
        ' ComboGenerateLanguage holds only "VB.net" as a drop-down list, so index 0 is the only
        ' choice.
        If Language = 0 Then
            Dim Source As String = TextCode.Text
            ' Missing or unreadable templates throw here, and nothing in this handler catches
            ' that.
            Dim Template As String = File.ReadAllText(Application.StartupPath & "\CodeResouces\AssemblyInfo.vb")
            Dim Infos() As Object = {TextTitle.Text, TextDescription.Text, TextCompany.Text, TextProduct.Text, TextCopyright.Text, TextBrand.Text, NumericP1.Value.ToString & "." & NumericP2.Value.ToString & "." & NumericP3.Value.ToString & "." & NumericP4.Value.ToString, NumericF1.Value.ToString & "." & NumericF2.Value.ToString & "." & NumericF3.Value.ToString & "." & NumericF4.Value.ToString}
            ' The template is formatted with Infos first, then the result goes into the code as
            ' {0}. So the code marks the info block with {0}, and any other brace in either text
            ' must be doubled ({{ }}) or String.Format throws.
            Code = String.Format(Source, String.Format(Template, Infos))
        End If
        Results = Provider.CompileAssemblyFromSource(Parameters, Code)
        ' Count also includes entries flagged as warnings, so a warning alone takes the failure
        ' branch.
        If Results.Errors.Count > 0 Then
            MsgBox("编译不成功" & vbNewLine & CreateErrorDescription(Results.Errors))
        Else
            MsgBox("编译成功！")
        End If
    End Sub


    '本函数将编译器的错误信息转译为一个字符串
    Private Function CreateErrorDescription(ByRef Errors As CompilerErrorCollection) As String
        Dim i As Integer
        Dim str As String = ""
        For i = 0 To Errors.Count - 1
            ' Each message ends with a newline; errors "A" and "B" give "A", newline, "B",
            ' newline, with no file or line number attached.
            str = str + Errors.Item(i).ErrorText & vbNewLine
        Next
        Return str
    End Function

End Class
