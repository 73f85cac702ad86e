Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button80 As Button
    Friend WithEvents NumericUpDown27 As NumericUpDown
    Friend WithEvents NumericUpDown26 As NumericUpDown
    Friend WithEvents Button81 As Button
    Friend WithEvents NumericUpDown33 As NumericUpDown
    Friend WithEvents Button87 As Button
    Friend WithEvents NumericUpDown30 As NumericUpDown
    Friend WithEvents Button84 As Button
    Friend WithEvents NumericUpDown32 As NumericUpDown
    Friend WithEvents Button86 As Button
    Friend WithEvents NumericUpDown29 As NumericUpDown
    Friend WithEvents Button83 As Button
    Friend WithEvents NumericUpDown31 As NumericUpDown
    Friend WithEvents Button85 As Button
    Friend WithEvents NumericUpDown28 As NumericUpDown
    Friend WithEvents Button82 As Button
    Friend WithEvents Button88 As Button
    Friend WithEvents GroupBox12 As GroupBox
    Friend WithEvents Button92 As Button
    Friend WithEvents Button97 As Button
    Friend WithEvents Button98 As Button
    Friend WithEvents Button99 As Button
    Friend WithEvents Button100 As Button
    Friend WithEvents HScrollBar2 As HScrollBar
    Friend WithEvents NumericUpDown37 As NumericUpDown
    Friend WithEvents NumericUpDown36 As NumericUpDown
    Friend WithEvents NumericUpDown35 As NumericUpDown
    Friend WithEvents NumericUpDown34 As NumericUpDown
    Friend WithEvents Label13 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Timer3 As Timer
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Timer4 As Timer
    Friend WithEvents Button89 As Button
    Friend WithEvents Button90 As Button

End Class
