' Exposes a pivot field's GroupLevel to scripts, wrapped with ObjectType so the result carries
' ObjectType.Id. InitializeMetadata registers one nested action. Its CanHandle accepts only after
' a step whose result TypeId is ExcelPivotFieldType.Id, and Execute reads GroupLevel from that
' step's object. It offers no assignment path.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' The MEF Export under IElementResolver makes the class discoverable by composition.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class GroupLevelResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As action_pivotfield_grouplevel = New action_pivotfield_grouplevel(0)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "grouplevel"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "GroupLevel"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Same subject id as the action's base constructor and CanHandle; change all three
            ' together.
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.grouplevel"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_pivotfield_grouplevel
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            ' Whatever GroupLevel returns is passed straight to ObjectType.Result, with no
            ' conversion in this code.
            Dim tv = subject.GroupLevel
            accessor.result = ObjectType.Result(tv)
            ' Sets resolved before returning, as every other action in these resolvers does.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
