' Declares two property-only interfaces: one with two Boolean settings, the other with a read-only
' HasValue and a settable NeedValue.
Imports System.ComponentModel

Public Interface IControlBasis

    '移行後 CustomControlに実装

    Property UseKeyFocusEnter() As Boolean
    Property UseKeyFocusTab() As Boolean

End Interface

Public Interface IControlInputBasis

    '移行後 CustomControlに実装

    ReadOnly Property HasValue() As Boolean

    Property NeedValue() As Boolean

End Interface
