' Stand-in for the phone's soft keyboard, Microsoft.WindowsCE.Forms.InputPanel. There is no soft
' keyboard here: Enabled is kept, setting it raises EnabledChanged, and Bounds is the area that the
' keyboard takes above the menu bar of a 240x320 screen.
Namespace Microsoft.WindowsCE.Forms

    Public Class InputPanel

        Private bEnabled As Boolean

        Public Event EnabledChanged As EventHandler

        Public Property Enabled() As Boolean
            Get
                Return bEnabled
            End Get
            Set(ByVal value As Boolean)
                bEnabled = value
                RaiseEvent EnabledChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public ReadOnly Property Bounds() As Rectangle
            Get
                Return New Rectangle(0, 214, 240, 80)
            End Get
        End Property

    End Class

End Namespace
