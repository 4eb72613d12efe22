' Stand-in for the MaskEdBox ActiveX control (AxMSMask.AxMaskEdBox), which needs COM: a MaskedTextBox that
' takes a time as "hh:mm". Digits not typed show and read as 0, so an untouched box reads "00:00".
Namespace Global.AxMSMask
    Public Class AxMaskEdBox
        Inherits MaskedTextBox
        Implements System.ComponentModel.ISupportInitialize

        Public Property ContainingControl As ContainerControl
        Public Property OcxState As AxHost.State

        Public Sub New()
            Mask = "00:00"
            PromptChar = "0"c
            TextMaskFormat = MaskFormat.IncludePromptAndLiterals
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public WriteOnly Property defaultText As String
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        ' The text as "hh:mm".
        Public ReadOnly Property FormattedText As String
            Get
                Return Text
            End Get
        End Property
    End Class
End Namespace
