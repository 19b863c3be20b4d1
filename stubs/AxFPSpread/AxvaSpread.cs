// Stand-in for the FarPoint Spread ActiveX grid (AxFPSpread.AxvaSpread), which cannot be had here:
// a Windows Forms grid with the members FormMT calls. The current cell is chosen by Col and Row
// (1-based); Text and CellTag read and write that cell. LoadFromFile reads a plain layout file:
//   MAXCOLS;n
//   MAXROWS;n
//   CELL;row;col;tag;text        (one line per cell that has a tag or a text)
// Lines starting with '#' are comments.
using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Text;
using System.Windows.Forms;

namespace FPSpread
{
    public enum ScrollBarsConstants { ScrollBarsNone, ScrollBarsHorizontal, ScrollBarsVertical, ScrollBarsBoth }

    public enum BackColorStyleConstants { BackColorStyleOverGrid, BackColorStyleUnderGrid, BackColorStyleOverHorzGridOnly, BackColorStyleOverVertGridOnly }

    public enum BorderStyleConstants { BorderStyleNone, BorderStyleFixedSingle }
}

namespace AxFPSpread
{
    public class AxvaSpread : Control, ISupportInitialize
    {
        readonly DataGridView grille = new DataGridView
        {
            Dock = DockStyle.Fill,
            AllowUserToAddRows = false,
            AllowUserToDeleteRows = false,
            AllowUserToResizeRows = false,
        };

        public AxvaSpread()
        {
            Controls.Add(grille);
        }

        public AxHost.State OcxState { get; set; }

        public void BeginInit() { }

        public void EndInit() { }

        public int MaxCols
        {
            get { return grille.ColumnCount; }
            set { grille.ColumnCount = value; }
        }

        public int MaxRows
        {
            get { return grille.RowCount; }
            set { grille.RowCount = value; }
        }

        /// <summary>Current column, from 1.</summary>
        public int Col { get; set; } = 1;

        /// <summary>Current row, from 1.</summary>
        public int Row { get; set; } = 1;

        DataGridViewCell Cellule => grille.Rows[Row - 1].Cells[Col - 1];

        /// <summary>Text of the current cell.</summary>
        public new string Text
        {
            get { return Convert.ToString(Cellule.Value); }
            set { Cellule.Value = value; }
        }

        /// <summary>Tag of the current cell (the name of the value it shows).</summary>
        public string CellTag
        {
            get { return Convert.ToString(Cellule.Tag); }
            set { Cellule.Tag = value; }
        }

        public void LoadFromFile(string fichier)
        {
            foreach (string ligne in File.ReadAllLines(fichier, Encoding.UTF8))
            {
                if (ligne.Trim().Length == 0 || ligne.StartsWith("#"))
                    continue;
                string[] c = ligne.Split(';');
                switch (c[0].ToUpperInvariant())
                {
                    case "MAXCOLS": MaxCols = int.Parse(c[1]); break;
                    case "MAXROWS": MaxRows = int.Parse(c[1]); break;
                    case "CELL":
                        Row = int.Parse(c[1]);
                        Col = int.Parse(c[2]);
                        CellTag = c[3];
                        Text = c.Length > 4 ? c[4] : "";
                        break;
                }
            }
            Row = Col = 1;
        }

        public bool RowHeadersShow
        {
            get { return grille.RowHeadersVisible; }
            set { grille.RowHeadersVisible = value; }
        }

        public bool ColHeadersShow
        {
            get { return grille.ColumnHeadersVisible; }
            set { grille.ColumnHeadersVisible = value; }
        }

        public FPSpread.ScrollBarsConstants ScrollBars
        {
            get { return (FPSpread.ScrollBarsConstants)grille.ScrollBars; }
            set { grille.ScrollBars = (ScrollBars)value; }
        }

        public Color GrayAreaBackColor
        {
            get { return grille.BackgroundColor; }
            set { grille.BackgroundColor = value; }
        }

        public override Color BackColor
        {
            get { return grille.DefaultCellStyle.BackColor; }
            set { grille.DefaultCellStyle.BackColor = value; base.BackColor = value; }
        }

        public FPSpread.BackColorStyleConstants BackColorStyle { get; set; }

        public FPSpread.BorderStyleConstants BorderStyle
        {
            get { return grille.BorderStyle == System.Windows.Forms.BorderStyle.None ? FPSpread.BorderStyleConstants.BorderStyleNone : FPSpread.BorderStyleConstants.BorderStyleFixedSingle; }
            set { grille.BorderStyle = value == FPSpread.BorderStyleConstants.BorderStyleNone ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle; }
        }

        /// <summary>Cells stay in edit mode as soon as they get the focus.</summary>
        public bool EditModePermanent
        {
            get { return grille.EditMode == DataGridViewEditMode.EditOnEnter; }
            set { grille.EditMode = value ? DataGridViewEditMode.EditOnEnter : DataGridViewEditMode.EditOnKeystrokeOrF2; }
        }

        public bool EditModeReplace { get; set; }

        public bool GridShowHoriz { get; set; } = true;

        public bool GridShowVert { get; set; } = true;

        public bool GridSolid
        {
            get { return grille.CellBorderStyle == DataGridViewCellBorderStyle.Single; }
            set { grille.CellBorderStyle = value ? DataGridViewCellBorderStyle.Single : (GridShowHoriz || GridShowVert ? DataGridViewCellBorderStyle.RaisedHorizontal : DataGridViewCellBorderStyle.None); }
        }
    }
}
