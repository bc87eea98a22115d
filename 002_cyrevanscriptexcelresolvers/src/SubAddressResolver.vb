' Exposes a SubAddress string on Excel hyperlinks that scripts can both read and assign. The one
' registered action checks that the previous step produced a hyperlink. It then either assigns the
' property from the script value or reads it back as a string result, storing the outcome on the
' shared accessor.
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class SubAddressResolver : Inherits AbstractExcelResolver


#Region "help functions"
#End Region


#Region "IElementResolver Implementation"

    Protected Overrides Sub InitializeMetadata() 
        
        ' action hyperlink
        Dim action_hyperlink As New action_hyperlink_subaddress(ResolverActionAttributes.None)
        _actions.Add(action_hyperlink)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "SubAddress"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelHyperlinkType.Id
        End Get
    End Property

    ''' <summary>
    ''' The single result type, matching the StringType output declared by the action's constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.subaddress"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "subaddress"
        End Get
    End Property

#Region "Actions"

    Public Class action_hyperlink_subaddress : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("hyperlink", attributes, ExcelHyperlinkType.Id, StringType.Id)
        End Sub

        ''' <summary>
        ''' Only a hyperlink subject is accepted; the comparison is on the type id string carried by
        ''' the previous result.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelHyperlinkType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function


        ''' <summary>
        ''' After an assignment the hyperlink itself is forwarded as the result, so chained access
        ''' stays on the hyperlink. A read returns the sub-address wrapped as StringType.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                'set
                Dim s = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim hyperlink = accessor.prev.result.Obj
                hyperlink.SubAddress = s

                '' forward the result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'get
                Dim hyperlink = accessor.prev.result.Obj
                Dim subaddress = hyperlink.SubAddress

                accessor.result = StringType.Result(subaddress)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function




    End Class


#End Region 'Actions

#End Region


End Class
