' Resolves the OLEDBErrors collection from the Excel application object. Unlike the other
' resolvers in these files, it derives from AbstractExcelCollectionResolver rather than
' AbstractExcelResolver. InitializeMetadata registers one action with no parameters. CanHandle
' accepts only a previous result typed as the Excel application. Execute reads the member
' late-bound and wraps it as an OLE DB errors result that later elements can match on.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class OLEDBErrorsResolver
    Inherits AbstractExcelCollectionResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "OLEDBErrors"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Dim id As String = ""
            ' The application id is the only subject, so no comma separator is added.
            id += ExcelApplicationType.Id
            Return id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelOLEDBErrorsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.oledberrors"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "oledberrors"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        'application-(oledberrors)
        Dim action_application_oledberrors As New action_application_oledberrors(ResolverActionAttributes.None)

        _actions.Add(action_application_oledberrors)

    End Sub

#Region "RESOLVER ACTIONS"

    'application-(oledberrors)
    Public Class action_application_oledberrors
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Name, subject id and result id passed here mirror the resolver's SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelOLEDBErrorsType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj

            ' No parameter is read, so the action always returns the whole collection and never a
            ' single entry.
            Dim ret As Object = prevObj.OLEDBErrors

            ' Wrapping with the OLE DB errors type id lets the next element's CanHandle recognise
            ' the collection.
            accessor.result = ExcelOLEDBErrorsType.Result(ret)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

#End Region

End Class
