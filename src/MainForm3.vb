''' <summary>
''' The swimmer introduction overlay. MainForm1 sets the four texts and shows or hides the panel;
''' the form's Lime background is keyed out by the streaming software.
''' </summary>
Public Class MainForm3

    Private _sendData1 As String = ""
    Private _sendData2 As String = ""
    Private _sendData3 As String = ""
    Private _sendData4 As String = ""
    Private _showPicturebox As Boolean = False

    ''' <summary>
    ''' The swimmer's name, or the team for a relay.
    ''' </summary>
    Public Property SendData1() As String
        Get
            Return _sendData1
        End Get
        Set(ByVal value As String)
            _sendData1 = value
            label1.Text = _sendData1
        End Set
    End Property

    ''' <summary>
    ''' The affiliation, or the four legs for a relay.
    ''' </summary>
    Public Property SendData2() As String
        Get
            Return _sendData2
        End Get
        Set(ByVal value As String)
            _sendData2 = value
            label2.Text = _sendData2
        End Set
    End Property

    ''' <summary>
    ''' The lane.
    ''' </summary>
    Public Property SendData3() As String
        Get
            Return _sendData3
        End Get
        Set(ByVal value As String)
            _sendData3 = value
            label3.Text = _sendData3
        End Set
    End Property

    ''' <summary>
    ''' The entry or heat time with its caption.
    ''' </summary>
    Public Property SendData4() As String
        Get
            Return _sendData4
        End Get
        Set(ByVal value As String)
            _sendData4 = value
            label4.Text = _sendData4
        End Set
    End Property

    ''' <summary>
    ''' Shows or hides the introduction panel with its four labels.
    ''' </summary>
    Public Property ShowPicturebox() As Boolean
        Get
            Return _showPicturebox
        End Get
        Set(ByVal value As Boolean)
            _showPicturebox = value
            pictureBox1.Visible = _showPicturebox
        End Set
    End Property

End Class
