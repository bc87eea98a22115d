' Reads the OLEFormat object of an Excel shape for scripts. The resolver names shapes as its
' single subject and OLE format objects as its result. InitializeMetadata registers one
' parameterless action. That action's CanHandle checks that the previous result is a shape, and
' Execute reads OLEFormat late-bound and returns it wrapped in the OLE format type so following
' elements can act on it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class OLEFormatResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "OLEFormat"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Dim id As String = ""
            ' A single subject id, so the string is just the shape id.
            id += ExcelShapeType.Id
            Return id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelOLEFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.oleformat"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "oleformat"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        'shape-(oleformat)
        Dim action_shape_oleformat As New action_shape_oleformat(ResolverActionAttributes.None)

        _actions.Add(action_shape_oleformat)

    End Sub

#Region "RESOLVER ACTIONS"

    'shape-(oleformat)
    Public Class action_shape_oleformat
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelOLEFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a shape result from the previous element is accepted; every other type id falls
            ' through to False.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj

            ' Late binding on Object defers member lookup to run time, so a shape object without
            ' OLEFormat fails at this call.
            Dim ret As Object = prevObj.OLEFormat

            ' Result is stored and flagged resolved before being returned, as in the other actions
            ' of these resolvers.
            accessor.result = ExcelOLEFormatType.Result(ret)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

#End Region

End Class
