''' <summary>
''' The combo box of the option and break dialogs; drawn flat by the FlatStyle the designers set.
''' </summary>
Public Class BetterFlatCombo
    Inherits ComboBox
End Class
