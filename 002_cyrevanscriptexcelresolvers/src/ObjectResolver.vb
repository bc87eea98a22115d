' Maps the Object member of two Excel OLE wrappers, OLE format and OLE object, to a generic
' ObjectType script value. InitializeMetadata registers two actions, one for each subject type.
' Both actions read subject.Object and wrap it the same way; they differ only in the TypeId their
' CanHandle accepts and the action name they declare. The result is typed ObjectType, so whatever
' follows in a script no longer carries an Excel-specific TypeId. Neither action writes a value.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class ObjectResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

' ---------------------------------------------------------
' Action: oleformat
' ---------------------------------------------------------
Dim object_oleformat As action_oleformat_object = new action_oleformat_object(0)

' The first action covers subjects typed ExcelOLEFormatType.
_actions.Add(object_oleformat)

' ---------------------------------------------------------
' Action: oleobject
' ---------------------------------------------------------
Dim object_oleobject As action_oleobject_object = new action_oleobject_object(0)

' The second action covers subjects typed ExcelOLEObjectType. Each action accepts a single TypeId,
' so one subject never matches both.
_actions.Add(object_oleobject)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Object"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject ids are joined with a comma, one per registered action: first
            ' ExcelOLEFormatType.Id, then ExcelOLEObjectType.Id. Adding a third action means
            ' appending its id here as well.
            Return ExcelOLEFormatType.Id + "," + ExcelOLEObjectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Both actions produce ObjectType, so a single result id covers the whole resolver.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.object"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "object"
        End Get
    End Property

    Public Class action_oleformat_object
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Declares the action name "oleformat" with an OLE-format subject and an ObjectType
            ' result.
            MyBase.New("oleformat", attributes, ExcelOLEFormatType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This accepts only an OLE-format result; an OLE-object result is left to
            ' action_oleobject_object.
            If (accessor.prev.result.TypeId = ExcelOLEFormatType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim ret = subject.Object
            ' The value read from Object is passed to ObjectType.Result unchanged, with no
            ' conversion.
            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_oleobject_object
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same shape as the oleformat action, but for an OLE-object subject.
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This accepts only an OLE-object result, which is the mirror image of the check in
            ' action_oleformat_object.
            If (accessor.prev.result.TypeId = ExcelOLEObjectType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim ret = subject.Object
            ' Like the oleformat action, this returns the wrapped result after marking the
            ' accessor resolved.
            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
