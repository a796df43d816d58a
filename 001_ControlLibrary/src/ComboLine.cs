/*
 * Manages one horizontal row of LimitCombo boxes inside a ComboList. The row builds each box from
 * its Default* settings, adds it to the owner's controls, and lays the boxes out left to right. It
 * reports adds, removals, selection changes and text changes to the owner's internal On* methods,
 * passing the box's current index in the row. The row keeps its own top in unscrolled coordinates
 * so it survives scrolling, while the boxes carry visible coordinates. Boxes leave only through
 * Discard, which also disposes the context menu built for each box.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace ControlLibrary
{
	/// <summary>
	///  一行下拉框
	/// </summary>
	public class ComboLine
	{
		/// <summary>
		/// Fixed width of every box; Arrange uses it to compute each box's slot.
		/// </summary>
		private const int ComboWidth = 100;

		private readonly ComboList Owner;
		/// <summary>
		/// The order in this list is both the index reported in events and the left-to-right order
		/// on screen.
		/// </summary>
		private readonly List<LimitCombo> ComboBoxes = new List<LimitCombo>();
		// The row's top in the unscrolled list: scrolling moves the combos, not this value.
		private int LineTop;

		/// <summary>新下拉框的列表项</summary>
		public List<string> DefaultComboItems { get; } = new List<string>();
		/// <summary>新下拉框的样式</summary>
		public ComboBoxStyle DefaultDropDownStyle { get; set; } = ComboBoxStyle.DropDown;
		/// <summary>新下拉框禁止键入的字符</summary>
		public List<char> DefaultForbiddenString { get; set; }
		/// <summary>新下拉框的提示文本</summary>
		public string DefaultToolTipText { get; set; } = "";
		/// <summary>右键单击下拉框可添加、删除下拉框</summary>
		public bool EnableContextMenu { get; set; } = true;

		private int Split = 10;

		public ComboLine(ref ComboList OwnerList, int Top)
		{
			Owner = OwnerList;
			// AutoScrollPosition.Y is zero or negative, so subtracting it undoes the scroll:
			// scrolled down 30 pixels (Y = -30) with a visible top of 20, LineTop stores 50.
			LineTop = Top - Owner.AutoScrollPosition.Y;
		}

		/// <summary>
		/// 行在列表中的纵坐标（随滚动位置变化，与 ComboLinesCollection 所给的一致）
		/// </summary>
		public int Top
		{
			get { return LineTop + Owner.AutoScrollPosition.Y; }
			set
			{
				// The value is a visible coordinate, so it goes to the boxes unchanged and only
				// the stored LineTop removes the scroll offset.
				LineTop = value - Owner.AutoScrollPosition.Y;
				foreach (LimitCombo Combo in ComboBoxes)
				{
					Combo.Top = value;
				}
			}
		}

		/// <summary>
		/// 下拉框之间的水平间距
		/// </summary>
		public int SplitLength
		{
			get { return Split; }
			set
			{
				Split = value;
				Arrange();
			}
		}

		/// <summary>
		/// 行在所属列表中的索引
		/// </summary>
		public int Index
		{
			get { return Owner.Lines.ComboLines.IndexOf(this); }
		}

		public int ComboCount
		{
			get { return ComboBoxes.Count; }
		}

		public LimitCombo Combos(int Index)
		{
			return ComboBoxes[Index];
		}

		/// <summary>
		/// 在行末添加下拉框
		/// </summary>
		public LimitCombo AddCombo(int SelectedIndex)
		{
			return InsertCombo(ComboBoxes.Count, SelectedIndex);
		}

		/// <summary>
		/// 在指定索引处插入下拉框，新下拉框取本行的默认设置
		/// </summary>
		public LimitCombo InsertCombo(int Index, int SelectedIndex)
		{
			var Combo = new LimitCombo
			{
				DropDownStyle = DefaultDropDownStyle,
				ForbiddenString = DefaultForbiddenString,
				ToolTipText = DefaultToolTipText,
				Width = ComboWidth,
				Top = this.Top
			};
			Combo.Items.AddRange(DefaultComboItems.ToArray());
			// Selection is set before the handlers are attached, so the initial selection raises
			// no IndexChanged to the owner; -1 leaves the box unselected.
			Combo.SelectedIndex = SelectedIndex;
			Combo.ContextMenuStrip = CreateMenu(Combo);
			// The handlers look up the box's index when they fire instead of capturing Index, so
			// they stay correct after other boxes are inserted or removed.
			Combo.SelectedIndexChanged += (sender, e) => Forward(Combo, Owner.OnComboIndexChanged);
			Combo.TextChanged += (sender, e) => Forward(Combo, Owner.OnComboTextChanged);
			ComboBoxes.Insert(Index, Combo);
			Owner.Controls.Add(Combo);
			Arrange();
			// The owner is told only after layout, with the index the box now holds.
			Owner.OnComboAdd(this, Index);
			return Combo;
		}

		/// <summary>
		/// 删除指定索引的下拉框
		/// </summary>
		public void RemoveCombo(int Index)
		{
			LimitCombo Combo = ComboBoxes[Index];
			// The box leaves the list before Combo_Removed is raised, and the event receives the
			// index it had before removal.
			ComboBoxes.RemoveAt(Index);
			Discard(Combo);
			Arrange();
			Owner.OnComboRemoved(this, Index);
		}

		/// <summary>
		/// 删除全部下拉框，不引发事件
		/// </summary>
		public void Clear()
		{
			// The copy lets the list be emptied before any box is disposed.
			var Removed = ComboBoxes.ToArray();
			ComboBoxes.Clear();
			foreach (LimitCombo Combo in Removed)
			{
				Discard(Combo);
			}
		}

		public void Dispose()
		{
			Clear();
		}

		private void Discard(LimitCombo Combo)
		{
			Owner.Controls.Remove(Combo);
			Combo.ContextMenuStrip.Dispose();
			Combo.Dispose();
		}

		private void Forward(LimitCombo Combo, Action<ComboLine, int> Raise)
		{
			Raise(this, ComboBoxes.IndexOf(Combo));
		}

		/// <summary>
		/// 下拉框从左到右按索引排列，间距为 SplitLength
		/// </summary>
		private void Arrange()
		{
			for (int I = 0; I < ComboBoxes.Count; I++)
			{
				// With Split 10, boxes 0, 1 and 2 land at 10, 120 and 230; adding
				// AutoScrollPosition.X (zero or negative) keeps them aligned after horizontal
				// scrolling.
				ComboBoxes[I].Left = Split + I * (ComboWidth + Split) + Owner.AutoScrollPosition.X;
			}
		}

		private ContextMenuStrip CreateMenu(LimitCombo Combo)
		{
			var Menu = new ContextMenuStrip();
			// Adds a new, unselected box immediately to the right of the clicked one.
			Menu.Items.Add("添加", null, (sender, e) => InsertCombo(ComboBoxes.IndexOf(Combo) + 1, -1));
			Menu.Items.Add("删除", null, (sender, e) =>
			{
				// The index is looked up again because the box may have moved since the menu was
				// built; it is removed only if no Combo_Removing handler set Cancel.
				if (!Owner.OnComboRemoving(this, ComboBoxes.IndexOf(Combo)))
				{
					RemoveCombo(ComboBoxes.IndexOf(Combo));
				}
			});
			// EnableContextMenu is read at each opening, so changing it affects boxes that already
			// exist.
			Menu.Opening += (sender, e) => e.Cancel = !EnableContextMenu;
			return Menu;
		}
	}
}
