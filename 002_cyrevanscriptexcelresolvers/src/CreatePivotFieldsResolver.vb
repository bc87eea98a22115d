' Makes a cube field's CreatePivotFields call available as a script element with no arguments.
' InitializeMetadata registers a single action without parameters. The action checks that the
' previous element yielded a cube field, calls CreatePivotFields on it late-bound, and resolves to
' an empty result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class CreatePivotFieldsResolver
    Inherits AbstractExcelResolver


    Public Sub New()
        MyBase.New()
    End Sub


    Protected Overrides Sub InitializeMetadata()

        Dim action As action_cubefield_createpivotfields

        ' [Cubefield] CreatePivotFields()
        '
        '   Populates the PivotTable fields with data from an OLAP data source.
        action = New action_cubefield_createpivotfields(ResolverActionAttributes.None)
        ' No parameters are added, so the action describes a call that takes no arguments.
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CreatePivotFields"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelCubeFieldType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.EmptyType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.createpivotfields"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "createpivotfields"
        End Get
    End Property


    Public Class action_cubefield_createpivotfields
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("cubefield", attributes, ExcelCubeFieldType.Id, cyrevan.script.common.EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Only a preceding result whose type id equals the cube field type id is accepted; any
            ' other type returns False.
            If accessor.prev.result.TypeId = ExcelCubeFieldType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim subject

            subject = accessor.prev.result.Obj
            ' Any return value of CreatePivotFields is ignored, and accessor parameters are never
            ' read, so the element resolves to an empty result whatever arguments the script
            ' wrote.
            subject.CreatePivotFields()
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
