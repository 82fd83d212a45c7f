' Stand-in for EventSelectors, the engine's item-event library, which can't be had here: only the
' type that IModuleAPI.YSItemEvent names.
Namespace EventSelectors
    Public Enum EventSelectorType
        None
    End Enum
End Namespace
