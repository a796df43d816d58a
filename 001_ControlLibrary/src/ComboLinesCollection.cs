/*
 * Keeps an ordered list of ComboLine rows for a ComboList owner and stacks them vertically,
 * placing zero-based row i at RowTop(i + 1). Add inserts a row, shifts the rows after it and then
 * notifies the owner. Remove asks the owner first and disposes and drops the row only when the
 * owner does not stop it.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic;

namespace ControlLibrary
{
	/// <summary>
	///  下拉项目的集合类
	/// </summary>
	public class ComboLinesCollection
	{

		private ComboList Owner;
		internal List<ComboLine> ComboLines;
		private int Interval;
		private const int ComboHeight = 20;

		public ComboLinesCollection(ComboList OwnerList)
		{
			//初始化集合类
			Interval = 10;
			Owner = OwnerList;
			ComboLines = new List<ComboLine>();
		}

		/// <summary>
		/// 添加命名索引
		/// </summary>
		/// <param name="Index">索引值</param>
		/// <value>索引值</value>
		/// <returns>列表类型</returns>
		/// <remarks>增加索引属性，便于索引操作</remarks>
		[IndexerName("Lines")]
		public ComboLine this[int Index]
		{
			get
			{
				if (Index >= ComboLines.Count)
				{
                    // Raise throws, so the return below is not reached for an index at or past
                    // Count.
                    Information.Err().Raise(515, "ComboLinesClass", "无指定行的索引值");
				}
				return ComboLines[Index];
			}
		}

		public int Count
		{
			get { return ComboLines.Count; }
		}

		[DefaultValue(10)]
		public int IntervalValue
		{
			get { return Interval; }
			set
			{
				Interval = value;
				for (int I = 0; I <= ComboLines.Count - 1; I++)
				{
					ComboLines[I].Top = RowTop(I + 1);
				}
			}
		}

		private int RowTop(int N)
		{
			// With Interval 10, N=1 gives 30-20=10 and N=2 gives 60-20=40 before the owner's
			// scroll offset is added; checked throws on overflow.
			return checked((Interval + ComboHeight) * N - ComboHeight + Owner.AutoScrollPosition.Y);
		}

		/// <summary>
		/// 添加新项目
		/// </summary>
		/// <returns>项目对象</returns>
		/// <param name="BeforeIndex">插入索引</param>
		/// <remarks>添加新类型为项目的新对象</remarks>
		public ComboLine Add(int BeforeIndex)
		{
			//判断是否为最大
			if (BeforeIndex > ComboLines.Count)
			{
                // BeforeIndex equal to Count passes this check and appends at the end.
                Information.Err().Raise(515, "ComboLinesClass", "索引值超出范围");
			}

			//创建新项目
			var NewComboLine = new ComboLine(ref Owner, RowTop(BeforeIndex + 1));

			//把新项目插进Collection集合中
			ComboLines.Insert(BeforeIndex, NewComboLine);


			// Only rows after the inserted one move down; earlier rows keep their tops.
			for (int I = BeforeIndex + 1; I <= ComboLines.Count - 1; I++)
			{
				ComboLines[I].Top = RowTop(I + 1);
			}


			//让集合类添加一个变量
			Owner.LineAdd(ref NewComboLine, new EventArgs());
            return NewComboLine;
		}


		/// <summary>
		/// 添加新项目
		/// </summary>
		/// <remarks>添加新类型为项目的新对象</remarks>
		public ComboLine Add()
		{
			return Add(ComboLines.Count);
		}



		/// <summary>
		/// 删除指定项目
		/// </summary>
		/// <param name="Index">索引值</param>
		public void Remove(int Index)
		{
			bool Cancel = false;
			//让所属列表引发删除项目事件
			ComboLine Line = ComboLines[Index];
			bool Removing = Owner.LineRemoving(ref Line, ref Cancel);
			// Writes back the line, since the owner's handler receives it by ref and may replace
			// it.
			ComboLines[Index] = Line;
			// A true result from LineRemoving leaves the row in place.
			if (!Removing)
			{
				//释放集合中的对象
				ComboLines[Index].Dispose();

				//从集合类中删除该对象
				ComboLines.RemoveAt(Index);
				for (int I = 0; I <= ComboLines.Count - 1; I++)
				{
					ComboLines[I].Top = RowTop(I + 1);
				}
			}
		}

	}
}
