' Reads the OLEType property of an Excel OLE object. The resolver has one subject, OLE objects,
' and registers a single parameterless action in InitializeMetadata. CanHandle accepts a previous
' result only when its type id is the OLE object id. Execute reads OLEType late-bound and returns
' it as a generic object result, without converting it to a numeric or Excel-specific type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class OLETypeResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "OLEType"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Dim id As String = ""
            ' One subject only, so the id string is the OLE object id with no separator.
            id += ExcelOLEObjectType.Id
            Return id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' ObjectType rather than a numeric type: the raw value is passed on without any
            ' conversion.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.oletype"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "oletype"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        'oleobject-(oletype)
        Dim action_oleobject_oletype As New action_oleobject_oletype(ResolverActionAttributes.None)

        _actions.Add(action_oleobject_oletype)

    End Sub

#Region "RESOLVER ACTIONS"

    'oleobject-(oletype)
    Public Class action_oleobject_oletype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj

            ' Run-time member lookup on an Object; the value is wrapped as returned.
            Dim ret As Object = prevObj.OLEType

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

#End Region

End Class
