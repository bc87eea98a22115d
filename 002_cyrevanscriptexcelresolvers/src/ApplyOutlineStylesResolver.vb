' Makes Range.ApplyOutlineStyles callable from scripts as an argumentless command.
' InitializeMetadata registers a single action with no parameters, and that action accepts the
' step when the previous element produced a range. It then invokes the method late-bound on the
' range object and wraps the return value as a generic object result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolves the ApplyOutlineStyles() command of the Range element
''' </summary> 
<Export(GetType(IElementResolver))> _
Public Class ApplyOutlineStylesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' No parameters are added, so Execute never reads accessor params and does not branch on
        ' argument count.
        Dim act As action_range_applyoutlinestyles = New action_range_applyoutlinestyles(ResolverActionAttributes.None)
        _actions.Add(act)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ApplyOutlineStyles"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The reported result type is ObjectType, the same id given to the action's constructor and
    ''' produced by ObjectType.Result in Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.applyoutlinestyles"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ApplyOutlineStylesResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "applyoutlinestyles"
        End Get
    End Property

    ''' <summary>
    ''' range.applyoutlinestyles()
    ''' </summary>
    Public Class action_range_applyoutlinestyles
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match is made on the previous result's type id alone, so any element typed as a
            ' range qualifies.
            If accessor.[prev].result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        'execute
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.[prev].result.Obj
            ' This late-bound call is resolved at run time, so an object lacking
            ' ApplyOutlineStyles raises an exception here instead of at compile time.
            Dim r As Object = obj.ApplyOutlineStyles()
            ' The return value is wrapped as ObjectType, so the element's result carries
            ' ObjectType.Id rather than the range's type id.
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
