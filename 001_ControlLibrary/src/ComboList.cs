/*
 * Hosts rows of combo boxes as a UserControl and turns the rows' internal notifications into
 * public events. Those events describe a box by its row and its index in a ComboPos. Rows call the
 * internal On* methods. Raise builds a fresh ComboPos for every event, so a handler that changes
 * its ref argument affects neither the row nor later events.
 */
using System;
using System.Windows.Forms;

namespace ControlLibrary
{
	/// <summary>
	///  下拉项目列表：若干行下拉框，每行一个 ComboLine
	/// </summary>
	public class ComboList : UserControl
	{
		/// <summary>
		/// 事件中的下拉框位置：所在行与行中的索引
		/// </summary>
		public struct ComboPos
		{
			public ComboLine Lin;
			public int Ind;
		}

		public delegate void ComboEventHandler(ref ComboPos sender, EventArgs e);
		public delegate void ComboRemovingEventHandler(ref ComboPos sender, ref bool Cancel);

		/// <summary>添加下拉框之后</summary>
		public event ComboEventHandler Combo_Add;
		/// <summary>从右键菜单删除下拉框之前，Cancel 保留该下拉框</summary>
		public event ComboRemovingEventHandler Combo_Removing;
		/// <summary>删除下拉框之后，Ind 为删除前的索引</summary>
		public event ComboEventHandler Combo_Removed;
		public event ComboEventHandler Combo_IndexChanged;
		public event ComboEventHandler Combo_TextChanged;

		private readonly ComboLinesCollection ComboLines;

		public ComboList()
		{
			ComboLines = new ComboLinesCollection(this);
		}

		/// <summary>
		/// 行的集合
		/// </summary>
		public ComboLinesCollection Lines
		{
			get { return ComboLines; }
		}

		/// <summary>
		/// 集合添加了一行。行在创建时已把下拉框放进本列表，这里无需再做什么
		/// </summary>
		public void LineAdd(ref ComboLine Line, EventArgs e)
		{
		}

		/// <summary>
		/// 集合将要删除一行，返回 True 则保留该行
		/// </summary>
		public bool LineRemoving(ref ComboLine Line, ref bool Cancel)
		{
			// Returns Cancel exactly as passed in, so the row is kept only if the caller already
			// set it.
			return Cancel;
		}

		internal void OnComboAdd(ComboLine Line, int Index)
		{
			Raise(Combo_Add, Line, Index);
		}

		internal bool OnComboRemoving(ComboLine Line, int Index)
		{
			// Cancel starts false and is passed by ref through each subscribed handler in turn.
			// Any handler can set it and a later one can clear it again; true keeps the box.
			bool Cancel = false;
			var Pos = new ComboPos { Lin = Line, Ind = Index };
			Combo_Removing?.Invoke(ref Pos, ref Cancel);
			return Cancel;
		}

		internal void OnComboRemoved(ComboLine Line, int Index)
		{
			Raise(Combo_Removed, Line, Index);
		}

		internal void OnComboIndexChanged(ComboLine Line, int Index)
		{
			Raise(Combo_IndexChanged, Line, Index);
		}

		internal void OnComboTextChanged(ComboLine Line, int Index)
		{
			Raise(Combo_TextChanged, Line, Index);
		}

		private static void Raise(ComboEventHandler Handler, ComboLine Line, int Index)
		{
			var Pos = new ComboPos { Lin = Line, Ind = Index };
			// With no subscribers, the null-conditional skips the call and nothing is raised.
			Handler?.Invoke(ref Pos, EventArgs.Empty);
		}
	}
}
