''' <summary>
''' The state of a maintenance form (fmPromo, fmItemPromo): opening, browsing a row, adding,
''' updating or printing. The forms set it from their buttons and enable their fields by it.
''' </summary>
Public Enum FormMode
    Init
    Browse
    AddNew
    Update
    Print
End Enum
