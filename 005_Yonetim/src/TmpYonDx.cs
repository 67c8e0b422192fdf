namespace DevExpress.XtraGrid.Columns { }
