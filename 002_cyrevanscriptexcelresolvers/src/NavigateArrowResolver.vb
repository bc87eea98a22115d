Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The Export attribute lets System.ComponentModel.Composition discover this class as an
''' IElementResolver implementation.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class NavigateArrowResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' MEF creates exported parts through a parameterless constructor unless another constructor is
    ''' marked for importing, so this empty constructor is how the part gets built.
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' All three parameters are added with the same False flag and typed as plain objects. Execute
    ''' accepts anywhere from zero to three arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The three parameters are added in the same order in which Execute passes param1, param2
        ' and param3 to NavigateArrow.
        Dim range_navigatearrow = New action_range_navigatearrow(ResolverActionAttributes.None)
        Dim p_range_navigatearrow_TowardPrecedent = New ElementResolverParameter("TowardPrecedent", ObjectType.Id, False)
        range_navigatearrow.Add(p_range_navigatearrow_TowardPrecedent)
        Dim p_range_navigatearrow_ArrowNumber = New ElementResolverParameter("ArrowNumber", ObjectType.Id, False)
        range_navigatearrow.Add(p_range_navigatearrow_ArrowNumber)
        Dim p_range_navigatearrow_LinkNumber = New ElementResolverParameter("LinkNumber", ObjectType.Id, False)
        range_navigatearrow.Add(p_range_navigatearrow_LinkNumber)
        ' Without this Add, the resolver has no action to offer.
        _actions.Add(range_navigatearrow)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "NavigateArrow"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Id is Shared so other code can read the type id without an instance, and TypeId returns it
    ''' so both always agree.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.navigatearrow"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "navigatearrow"
        End Get
    End Property

    Public Class action_range_navigatearrow
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids given to the base match the resolver's own
            ' SubjectTypeIds and ResultTypeIds: a range in, a generic object out.
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type of the previous result is checked, not the argument count. A call with
            ' four or more arguments passes this test, but Execute then matches no branch.
            ' accessor.prev and its result must be non-null, or this line throws.
            If (accessor.prev.result.TypeId = ExcelRangeType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Branches on the argument count, so each call passes only the arguments actually
            ' supplied. Arguments left out are omitted from the call, not sent as placeholders.
            If accessor.Has0Params Then
                ' prevResult is declared As Object, so NavigateArrow is bound at run time. Any
                ' exception it raises is not caught here and propagates out of Execute.
                Dim prevResult As Object = accessor.prev.result.Obj
                ' Wrapped as a generic object because the registered result type is ObjectType.
                Dim subject As Object = prevResult.NavigateArrow()
                accessor.result = ObjectType.Result(subject)
                ' resolved is set only after result is assigned, so a failing call leaves both as
                ' they were.
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim prevResult As Object = accessor.prev.result.Obj
                ' Each argument goes through ScriptUtils.ParseAccessorParam before the call and is
                ' passed in position, p1 then p2 then p3.
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim subject As Object = prevResult.NavigateArrow(p1)
                accessor.result = ObjectType.Result(subject)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim prevResult As Object = accessor.prev.result.Obj
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim subject As Object = prevResult.NavigateArrow(p1, p2)
                accessor.result = ObjectType.Result(subject)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim prevResult As Object = accessor.prev.result.Obj
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim subject As Object = prevResult.NavigateArrow(p1, p2, p3)
                accessor.result = ObjectType.Result(subject)
                accessor.resolved = True
            End If
            ' This runs whether or not a branch matched. With more than three arguments, whatever
            ' result the accessor already held is returned.
            Return accessor.result
        End Function
    End Class

End Class
