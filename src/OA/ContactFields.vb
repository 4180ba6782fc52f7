''' <summary>
''' Slots of the contact panel's six field buttons by position; cfHome is Button6's slot, the sixth.
''' </summary>
Friend Enum ContactFields
    cfHome = 5
End Enum
