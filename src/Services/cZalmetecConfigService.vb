' Reads application settings stored as pairs of key and text value through the shared base
' service. Each accessor looks up its key with getByCode and converts the text to the type it
' returns. A missing key gives Nothing, 0 or False, except in getPassword, which throws instead.
Imports WeltaRex.Base
Imports WeltaRex.DataLib
Imports WeltaRex.v10ZalmetecModel

Namespace Services
    ''' <summary>
    ''' Service for configuration entries, each keyed by ZALMETEC_IDCONFIG with its value held as
    ''' text in ZALMETEC_DESCCONFIG.
    ''' </summary>
    Public Class cZalmetecConfigService
        Inherits cBaseService(Of ZALMETEC_CONFIG)

        Public Sub New(Optional EnableLazyLoading As Boolean = True)
            MyBase.New(EnableLazyLoading, "")
        End Sub

        Public Sub New(unitOfWork As cUnitOfWork)
            MyBase.New(unitOfWork)
        End Sub

        Public Overrides Function getByCode(pcode As String) As ZALMETEC_CONFIG
            ' Keys are matched exactly as given, with no adjustment to getCodeLength.
            Return (From item In uofw.Context.ZALMETEC_CONFIG Where item.ZALMETEC_IDCONFIG.Equals(pcode) Select item).FirstOrDefault
        End Function

        Public Overrides ReadOnly Property getCodeLength As Integer
            Get
                Return 20
            End Get
        End Property

        Public Overrides Function getNewCode() As String
            Throw New Exception("No implementado")
        End Function

        Public Overrides Function Validate(Entity As ZALMETEC_CONFIG) As Boolean
            Return False
        End Function


        Public Function getPassword() As String
            ' The password is stored under the fixed key PASSGRIDCONFIG. A missing entry is
            ' reported as an exception rather than an empty value, so a missing setting is not
            ' confused with a blank password.
            Dim pass = getByCode("PASSGRIDCONFIG")
            If pass Is Nothing Then
                Throw New Exception("Password incorrecto")
            Else
                Return pass.ZALMETEC_DESCCONFIG
            End If
        End Function
        Public Overloads Function ZALMETEC_SMTPSERVER() As String
            Dim ldato = getByCode("ZALMETEC_SMTPSERVER")
            ' A missing server entry yields Nothing rather than an empty string.
            If ldato Is Nothing Then Return Nothing
            Return ldato.ZALMETEC_DESCCONFIG
        End Function
        Public Overloads Function ZALMETEC_SMTPPORT() As Integer
            Dim ldato = getByCode("ZALMETEC_SMTPPORT")
            If ldato Is Nothing Then Return 0
            ' The text is parsed as a 32-bit integer, so "587" gives 587. Non-numeric text raises
            ' FormatException, and a missing entry returns 0.
            Return Convert.ToInt32(ldato.ZALMETEC_DESCCONFIG)
        End Function
        ''' <summary>
        ''' The stored key is ZALMETEC_SMTPUSESSL, and only the exact, case-sensitive value "S"
        ''' turns SSL on.
        ''' </summary>
        Public Overloads Function ZALMETEC_USESSL() As Boolean
            Dim ldato = getByCode("ZALMETEC_SMTPUSESSL")
            If ldato Is Nothing Then Return False
            Return ldato.ZALMETEC_DESCCONFIG.Equals("S")
        End Function
        ''' <summary>
        ''' This accessor and the three S3_EMAIL accessors below return False for a missing entry.
        ''' Otherwise, Visual Basic's implicit conversion turns the stored text into a Boolean, so
        ''' the text must read as True or False or the call throws.
        ''' </summary>
        Public Function S3_EMAIL_ERROR() As Boolean
            Dim ldato = getByCode("S3_EMAIL_ERROR")
            If ldato Is Nothing Then Return False
            Return ldato.ZALMETEC_DESCCONFIG
        End Function
        Public Function S3_EMAIL_ERRORPWD() As Boolean
            Dim ldato = getByCode("S3_EMAIL_ERRORPWD")
            If ldato Is Nothing Then Return False
            Return ldato.ZALMETEC_DESCCONFIG
        End Function
        Public Function S3_EMAIL_EMPRESA() As Boolean
            Dim ldato = getByCode("S3_EMAIL_EMPRESA")
            If ldato Is Nothing Then Return False
            Return ldato.ZALMETEC_DESCCONFIG
        End Function
        Public Function S3_EMAIL_ERRORDEST() As Boolean
            Dim ldato = getByCode("S3_EMAIL_ERRORDEST")
            If ldato Is Nothing Then Return False
            Return ldato.ZALMETEC_DESCCONFIG
        End Function
    End Class

End Namespace
