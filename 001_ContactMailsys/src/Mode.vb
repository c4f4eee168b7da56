''' <summary>
''' The key kind passed to SQLCardID.CardID_UpDate: Modify (0) updates the row keyed by CardId.
''' </summary>
Public Enum Mode
    Modify = 0
End Enum
