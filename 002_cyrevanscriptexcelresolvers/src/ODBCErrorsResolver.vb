' Exposes the ODBCErrors member of an Excel application object to the script engine as a read-only
' step. The MEF Export attribute makes the resolver discoverable as an IElementResolver, and
' InitializeMetadata registers its one nested action. That action's CanHandle accepts a step only
' when the previous step produced an Excel application result. Its Execute then reads ODBCErrors
' from that object by late binding and wraps the value as an ODBC errors result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.java

Imports System.Windows.Automation

<Export(GetType(IElementResolver))>
Public Class ODBCErrorsResolver
    Inherits AbstractExcelCollectionResolver

    ''' <summary>
    ''' The action is bound to application subjects and has no setter branch, so a script can only
    ''' read this collection.
    ''' </summary>
    Class action_application_odbcerrors
        Inherits ElementResolverAction
        
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelODBCErrorsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous step's result is checked here; parameters and
            ' setter state play no part in the decision.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                       ByVal context As ElementContext, _
                                       ByVal accessor As ElementAccessor) As Object
            Dim subjectObj As Object = accessor.prev.result.Obj
            ' This is a late-bound call on Object, resolved at run time against whatever object
            ' the previous result wraps.
            Dim resultObj As Object = subjectObj.ODBCErrors
            accessor.result = ExcelODBCErrorsType.Result(resultObj)
            ' Setting resolved records that this action produced the result it returns.
            accessor.resolved = True
            
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Attributes are passed as Nothing and no parameters are added, which matches the
        ' parameterless read in Execute.
        Dim a As New action_application_odbcerrors(Nothing)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ODBCErrors"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelODBCErrorsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.odbcerrors"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ODBCErrorsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "odbcerrors"
        End Get
    End Property

End Class
