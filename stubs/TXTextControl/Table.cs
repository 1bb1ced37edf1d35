// Stand-in for the outside word-processing control's tables (namespace TXTextControl): a table is
// a block of lines of the text, one line a row, its cells split by tabs. The table calls edit
// those lines; the block moves with the edits before it like a text field.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace TXTextControl
{
    public enum TableAddPosition
    {
        Before,
        After
    }

    public class Table : TextField
    {
        internal override bool Reported
        {
            get { return false; }
        }

        internal TextControl Owner;

        public TableRowCollection Rows { get { return new TableRowCollection(this); } }
        public TableColumnCollection Columns { get { return new TableColumnCollection(this); } }
        public TableCellCollection Cells { get { return new TableCellCollection(this); } }

        internal List<List<string>> Grid
        {
            get { return Text.Split('\n').Select(r => r.Split('\t').ToList()).ToList(); }
        }

        /// <summary>Writes the grid back as the table's lines.</summary>
        internal void Write(List<List<string>> grid)
        {
            Text = string.Join("\n", grid.Select(r => string.Join("\t", r)).ToArray());
        }

        /// <summary>The row (from 0) and column (from 0) of the input position.</summary>
        internal void Input(out int row, out int column)
        {
            string before = Owner.Text.Substring(From, Math.Max(0, Math.Min(Owner.SelectionStart, To) - From));
            row = before.Count(c => c == '\n');
            column = before.Substring(before.LastIndexOf('\n') + 1).Count(c => c == '\t');
        }

        /// <summary>Where a row starts in the text (from 0).</summary>
        internal int RowStart(int row)
        {
            int at = From;
            for (int i = 0; i < row; i++) at = Owner.Text.IndexOf('\n', at) + 1;
            return at;
        }

        public bool CanSplit
        {
            get { return Grid.Count > 1; }
        }

        public void Select()
        {
            Owner.Select(From, Length);
        }

        /// <summary>Splits the table above or below the input's row by an empty line.</summary>
        public void Split(TableAddPosition position)
        {
            Owner.Change(delegate { SplitAt(position); });
        }

        private void SplitAt(TableAddPosition position)
        {
            int row, column;
            Input(out row, out column);
            int at = position == TableAddPosition.Before ? row : row + 1;
            if (at <= 0 || at >= Grid.Count) return;
            int to = To, split = RowStart(at);
            FieldHost host = Host;
            host.Fields.Remove(this);
            Owner.Select(split, 0);
            Owner.SelectedText = "\n";
            To = split - 1;
            host.Insert(this);
            host.Insert(new Table { Owner = Owner, Host = host, From = split + 1, To = to + 1, ID = Owner.NextFieldID() });
            Owner.Select(position == TableAddPosition.Before ? split + 1 : split - 1, 0);
        }
    }

    public class TableRow
    {
        private readonly Table table;
        private readonly int row;

        internal TableRow(Table table, int row)
        {
            this.table = table;
            this.row = row;
        }

        public void Select()
        {
            int start = table.RowStart(row);
            table.Owner.Select(start, table.Grid[row].Sum(c => c.Length) + table.Grid[row].Count - 1);
        }
    }

    public class TableCell
    {
        private readonly Table table;

        internal TableCell(Table table, int row, int column)
        {
            this.table = table;
            Row = row + 1;
            Column = column + 1;
        }

        public int Row { get; private set; }
        public int Column { get; private set; }

        /// <summary>The cell's first character, counted from 1.</summary>
        public int Start
        {
            get { return table.RowStart(Row - 1) + table.Grid[Row - 1].Take(Column - 1).Sum(c => c.Length + 1) + 1; }
        }

        public int Length
        {
            get { return table.Grid[Row - 1][Column - 1].Length; }
        }

        public void Select()
        {
            table.Owner.Select(Start - 1, Length);
        }

        public override bool Equals(object obj)
        {
            TableCell other = obj as TableCell;
            return other != null && other.table == table && other.Row == Row && other.Column == Column;
        }

        public override int GetHashCode()
        {
            return Row * 1000 + Column;
        }

        public static bool operator ==(TableCell a, TableCell b)
        {
            return ReferenceEquals(a, null) ? ReferenceEquals(b, null) : a.Equals(b);
        }

        public static bool operator !=(TableCell a, TableCell b)
        {
            return !(a == b);
        }
    }

    public class TableRowCollection
    {
        private readonly Table table;

        internal TableRowCollection(Table table)
        {
            this.table = table;
        }

        public bool CanAdd { get { return true; } }
        public bool CanRemove { get { return table.Grid.Count > 1; } }

        public TableRow GetItem()
        {
            int row, column;
            table.Input(out row, out column);
            return new TableRow(table, row);
        }

        public void Add(TableAddPosition position, int count)
        {
            int row, column;
            table.Input(out row, out column);
            List<List<string>> grid = table.Grid;
            int at = position == TableAddPosition.Before ? row : row + 1;
            for (int i = 0; i < count; i++) grid.Insert(at, Enumerable.Repeat("", grid[0].Count).ToList());
            table.Write(grid);
            table.Owner.Select(table.RowStart(at), 0);
        }

        /// <summary>Removes the row of the input position.</summary>
        public void Remove()
        {
            int row, column;
            table.Input(out row, out column);
            List<List<string>> grid = table.Grid;
            grid.RemoveAt(row);
            table.Write(grid);
            table.Owner.Select(table.RowStart(Math.Min(row, grid.Count - 1)), 0);
        }
    }

    public class TableColumnCollection
    {
        private readonly Table table;

        internal TableColumnCollection(Table table)
        {
            this.table = table;
        }

        public bool CanAdd { get { return true; } }
        public bool CanRemove { get { return table.Grid[0].Count > 1; } }

        public void Add(TableAddPosition position)
        {
            int row, column;
            table.Input(out row, out column);
            List<List<string>> grid = table.Grid;
            foreach (List<string> cells in grid) cells.Insert(Math.Min(position == TableAddPosition.Before ? column : column + 1, cells.Count), "");
            table.Write(grid);
            table.Owner.Select(new TableCell(table, row, position == TableAddPosition.Before ? column : column + 1).Start - 1, 0);
        }

        /// <summary>Removes the column of the input position.</summary>
        public void Remove()
        {
            int row, column;
            table.Input(out row, out column);
            List<List<string>> grid = table.Grid;
            foreach (List<string> cells in grid) if (column < cells.Count) cells.RemoveAt(column);
            table.Write(grid);
            table.Owner.Select(table.RowStart(row), 0);
        }
    }

    public class TableCellCollection
    {
        private readonly Table table;

        internal TableCellCollection(Table table)
        {
            this.table = table;
        }

        public TableCell GetItem()
        {
            int row, column;
            table.Input(out row, out column);
            return new TableCell(table, row, column);
        }
    }

    public class TableCollection : IEnumerable
    {
        private readonly TextControl owner;
        private readonly FieldHost host;

        internal TableCollection(TextControl owner, FieldHost host)
        {
            this.owner = owner;
            this.host = host;
        }

        /// <summary>Whether grid lines are shown (at first they are); the stand-in draws none.</summary>
        public bool GridLines { get; set; } = true;

        public bool CanAdd
        {
            get { return GetItem() == null; }
        }

        /// <summary>The table that holds the input position, or null.</summary>
        public Table GetItem()
        {
            int at = owner.SelectionStart;
            return (Table)host.Fields.Find(f => f is Table && f.From <= at && at <= f.To);
        }

        public Table GetItem(int id)
        {
            return (Table)host.Fields.Find(f => f is Table && f.ID == id);
        }

        /// <summary>Puts an empty table at the input position, on lines of its own.</summary>
        public bool Add(int rows, int columns)
        {
            owner.Change(delegate { AddAt(rows, columns); });
            return true;
        }

        private void AddAt(int rows, int columns)
        {
            if (owner.SelectionStart > 0 && owner.Text[owner.SelectionStart - 1] != '\n') owner.SelectedText = "\n";
            int at = owner.SelectionStart;
            owner.SelectedText = "\n";
            owner.Select(at, 0);
            string row = new string('\t', columns - 1);
            Table table = new Table { Owner = owner };
            table.Text = string.Join("\n", Enumerable.Repeat(row, rows).ToArray());
            host.Add(table);
            owner.Select(at, 0);
        }

        /// <summary>Removes the table of the input position with its text.</summary>
        public void Remove()
        {
            Table table = GetItem();
            if (table == null) return;
            owner.Change(delegate
            {
                host.Fields.Remove(table);
                owner.Select(table.From, Math.Min(table.Length + 1, owner.TextLength - table.From));
                owner.SelectedText = "";
            });
        }

        public IEnumerator GetEnumerator()
        {
            return host.Fields.FindAll(f => f is Table).GetEnumerator();
        }
    }
}
