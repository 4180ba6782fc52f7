Imports System.Windows.Forms

Friend Class FrmMail

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "property set/get instructions set on date sent"
    'reset controls of the panel
    Const MaxMailTextLen As Integer = 500
    Public Sub Reset()
        Me.SetFrom = ""
        Me.SetTo = ""
        Me.SetSubject = ""
        Me.SetMailBody = ""
        ' Reset does not blank the footer. It shows the current time with the received icon.
        Me.SetReceiveOn = Now()
    End Sub

    'set value for recipient email address 
    Public WriteOnly Property SetTo() As String
        Set(ByVal Value As String)
            Me.llbTo.Text = Value
        End Set
    End Property

    'set value for sender email address 
    Public WriteOnly Property SetFrom() As String
        Set(ByVal Value As String)
            Me.llbFrom.Text = Value
        End Set
    End Property

    'set value for the mail subject
    Public WriteOnly Property SetSubject() As String
        Set(ByVal value As String)
            ' A Nothing subject is ignored, so the previous subject stays shown instead of being
            ' cleared.
            If Not IsNothing(value) Then
                Me.llbSubject.Text = value
            End If
        End Set

    End Property

    'set value to mail body
    Public WriteOnly Property SetMailBody() As String
        Set(ByVal Value As String)
            If Value.Length <= MaxMailTextLen Then
                Me.txtMailBody.Text = Value
            Else
                ' Bodies over MaxMailTextLen are cut to the first 500 characters, so an
                ' 800-character body shows characters 0 to 499.
                Me.txtMailBody.Text = Value.Substring(0, MaxMailTextLen)
            End If
        End Set
    End Property

    'set value of the date sent 
    Public WriteOnly Property SetSentOn() As Date
        Set(ByVal dateSent As Date)
            ' All three date setters write the same label, so the last one called sets both text
            ' and icon.
            FooterStatus.Text = " " & dateSent.ToString
            SetFooterImage(My.Resources.mail_sent.ToBitmap())
        End Set
    End Property

    'set value of the date received 
    Public WriteOnly Property SetReceiveOn() As Date
        Set(ByVal dateRec As Date)
            FooterStatus.Text = " " & dateRec.ToString
            SetFooterImage(My.Resources.mail_received.ToBitmap())
        End Set
    End Property

    'set value of the date of an unread mail 
    Public WriteOnly Property SetDate() As Date
        Set(ByVal val As Date)
            FooterStatus.Text = " " & val.ToString
            SetFooterImage(My.Resources.mail_unread.ToBitmap())
        End Set
    End Property

    ' The footer's icon is replaced, and the one it held before is freed.
    Private Sub SetFooterImage(ByVal image As Image)
        Dim oldImage As Image = FooterStatus.Image
        FooterStatus.Image = image
        If Not IsNothing(oldImage) Then oldImage.Dispose()
    End Sub

#End Region

End Class
