''' <summary>
''' Holds the settings for one environment and suite pairing: data and system folders, two separate
''' mail transport and SMTP server pairs, a Windows integrated authentication flag and a
''' valid-domains string. The constructor takes all ten values at once and passes them through the
''' public properties. Each property reads and writes its backing field directly, with no
''' validation, so Nothing or empty strings are stored exactly as given.
''' </summary>
Public Class clEnvSuite
    Private _environment As String
    Private _suite As String
    Private _dataFolder As String
    Private _systemFolder As String
    Private _smartClientMailTransport As String
    Private _smartClientSMTPServer As String
    Private _dpMailTransport As String
    Private _dpSMTPServer As String
    Private _windowsIntegratedAuth As Boolean
    Private _validDomains As String

#Region " Constructor "
    ''' <summary>
    ''' There is no parameterless constructor, so every instance starts with all ten values
    ''' assigned, although any string may be Nothing.
    ''' </summary>
    Public Sub New(ByVal environment As String, ByVal suite As String, ByVal dataFolder As String, ByVal systemFolder As String,
                   ByVal smartClientMailTransport As String, ByVal smartClientSMTPServer As String,
                   ByVal dpMailTransport As String, ByVal dpSMTPServer As String,
                   ByVal windowsIntegratedAuth As Boolean, ByVal validDomains As String)
        'Set private vars
        Me.Environment = environment
        ' Assignment goes through the properties rather than the fields, so any logic added to a
        ' setter also applies to the values passed in here.
        Me.Suite = suite
        Me.DataFolder = dataFolder
        Me.SystemFolder = systemFolder
        Me.SmartClientMailTransport = smartClientMailTransport
        Me.SmartClientSMTPServer = smartClientSMTPServer
        Me.DPMailTransport = dpMailTransport
        Me.DPSMTPServer = dpSMTPServer
        Me.WindowsIntegratedAuthentication = windowsIntegratedAuth
        Me.ValidDomains = validDomains
    End Sub
#End Region

#Region " Properties "
    Public Property Environment() As String
        Get
            Return _environment
        End Get
        Set(ByVal value As String)
            _environment = value
        End Set
    End Property
    Public Property Suite() As String
        Get
            Return _suite
        End Get
        Set(ByVal value As String)
            _suite = value
        End Set
    End Property
    Public Property DataFolder() As String
        Get
            Return _dataFolder
        End Get
        Set(ByVal value As String)
            _dataFolder = value
        End Set
    End Property
    Public Property SystemFolder() As String
        Get
            Return _systemFolder
        End Get
        Set(ByVal value As String)
            _systemFolder = value
        End Set
    End Property
    ''' <summary>
    ''' Mail settings come in two independent pairs, one for SmartClient and one for DP; changing
    ''' one pair leaves the other untouched.
    ''' </summary>
    Public Property SmartClientMailTransport() As String
        Get
            Return _smartClientMailTransport
        End Get
        Set(ByVal value As String)
            _smartClientMailTransport = value
        End Set
    End Property
    Public Property SmartClientSMTPServer() As String
        Get
            Return _smartClientSMTPServer
        End Get
        Set(ByVal value As String)
            _smartClientSMTPServer = value
        End Set
    End Property
    Public Property DPMailTransport() As String
        Get
            Return _dpMailTransport
        End Get
        Set(ByVal value As String)
            _dpMailTransport = value
        End Set
    End Property
    Public Property DPSMTPServer() As String
        Get
            Return _dpSMTPServer
        End Get
        Set(ByVal value As String)
            _dpSMTPServer = value
        End Set
    End Property
    ''' <summary>
    ''' The property name differs from its field and its constructor parameter
    ''' (windowsIntegratedAuth), so search for both names when tracing where it is used.
    ''' </summary>
    Public Property WindowsIntegratedAuthentication() As Boolean
        Get
            Return _windowsIntegratedAuth
        End Get
        Set(ByVal value As Boolean)
            _windowsIntegratedAuth = value
        End Set
    End Property
    ''' <summary>
    ''' The value is kept as one raw string and is never split or parsed here; each caller has to
    ''' interpret its format itself.
    ''' </summary>
    Public Property ValidDomains() As String
        Get
            Return _validDomains
        End Get
        Set(ByVal value As String)
            _validDomains = value
        End Set
    End Property
#End Region

End Class
