' Lets scripts read which connection site the end of an Excel connector is attached to. One action
' is registered. It applies only when the previous result is a connector format, and it reads
' EndConnectionSite from the object held there. The number read is wrapped as an integer result.
' Execute has no setting path, so scripts can read the site but cannot change it through this
' resolver.
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.excel

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class EndConnectionSiteResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' excel.connectorformat.endconnectionsite
        Dim action_connectorformat_endconnectionsite = New action_connectorformat_endconnectionsite(ResolverActionAttributes.None)
        ' The resolver offers no other action than this read.
        _actions.Add(action_connectorformat_endconnectionsite)

    End Sub

    Public Class action_connectorformat_endconnectionsite
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Integer is declared as the result id; it must agree with ResultTypeIds below.
            MyBase.New("connectorformat", attributes, ExcelConnectorFormatType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous result decides; other Excel objects are rejected.
            If accessor.prev.result.TypeId = ExcelConnectorFormatType.Id Then
                Return True
            End If

            Return False
        End Function
        ''' <summary>
        ''' isSettingValue is not consulted, so every access reads the site.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim sval = accessor.prev.result.Obj
            Dim val = sval.EndConnectionSite
            ' Wrapping as an integer result gives later steps the integer type id for the value
            ' read.
            accessor.result = IntegerType.Result(val)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EndConnectionSite"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelConnectorFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the key can be read without an instance; TypeId repeats it.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.endconnectionsite"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "endconnectionsite"
        End Get
    End Property

End Class
