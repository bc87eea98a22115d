' Exposes the application's CanRecordSounds value as a read-only boolean element for scripts. The
' class is exported through MEF as an IElementResolver, and InitializeMetadata places its one
' nested action in _actions. A script element is accepted by CanHandle only when the element
' before it resolved to the application. Execute reads CanRecordSounds from that object and stores
' the boolean as the accessor's result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CanRecordSoundsResolver
    Inherits AbstractExcelResolver

    Public Class action_application_canrecordsounds
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action is bound to the application subject type and declares a boolean result.
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the preceding result's type id is compared; scope and context play no part.
            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sub_obj = accessor.prev.result.Obj

            ' Execute depends on CanHandle having matched, because it reads the property straight
            ' from the previous element's object.
            Dim value = sub_obj.CanRecordSounds
            accessor.result = BooleanType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' One action is created, with Nothing for its attributes and no parameters.
        Dim action_application_canrecordsounds = New action_application_canrecordsounds(Nothing)
        _actions.Add(action_application_canrecordsounds)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CanRecordSounds"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.canrecordsounds"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' TypeId returns the shared Id, so instances and the class share
            ' "excel.canrecordsounds".
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "canrecordsounds"
        End Get
    End Property
End Class
