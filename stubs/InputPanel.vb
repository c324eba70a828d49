' Stand-in for Microsoft.WindowsCE.Forms.InputPanel, the handheld's soft keyboard (a device this
' machine does not have). It only keeps the Enabled state that the forms switch on and off; the
' desktop's own keyboard does the typing.

Namespace Microsoft.WindowsCE.Forms

    Public Class InputPanel
        Inherits Component

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Property Enabled As Boolean
    End Class

End Namespace
