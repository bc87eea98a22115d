Imports cyrevan.script.common

''' <summary>
''' The Export attribute publishes this class under the IElementResolver contract, so a composition
''' container can find it as a resolver without a direct reference to it.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class SetSortOrderResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Builds the one action this resolver offers and stores it in the base class's _actions
    ''' collection; the action's constructor fixes the subject and result type ids it is registered
    ''' with.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_officedatasourceobject_setsortorder(0)
        ' Six parameters are registered. Execute accepts three to six of them and forwards them in
        ' this order, so the positions must not be reordered.
        action.Add(New ElementResolverParameter("SortField1", StringType.Id, False))
        ' Positions two, four and six are declared Boolean, but Execute does not check types
        ' itself: every argument goes through ScriptUtils.ParseAccessorParam.
        action.Add(New ElementResolverParameter("SortAscending1", BooleanType.Id, False))
        action.Add(New ElementResolverParameter("", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("SortAscending2", BooleanType.Id, False))
        action.Add(New ElementResolverParameter("", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("SortAscending3", BooleanType.Id, False))
        ' The action is kept only in the base class's _actions collection, so leaving out this
        ' line would leave the resolver with no action at all.
        MyBase._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SetSortOrder"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject type id must stay the same as the one passed in the action's constructor
            ' and tested in CanHandle, or the three would disagree about which elements this
            ' applies to.
            Return OfficeOfficeDataSourceObjectType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property
    ''' <summary>
    ''' Id is Shared, so code can refer to this resolver's type id without an instance; TypeId below
    ''' returns this same value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.setsortorder"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "setsortorder"
        End Get
    End Property

    ''' <summary>
    ''' The action calls SetSortOrder on the data source; its constructor passes
    ''' "officedatasourceobject" with the same subject and result type ids that the resolver
    ''' reports.
    ''' </summary>
    Public Class action_officedatasourceobject_setsortorder
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("officedatasourceobject", attributes, OfficeOfficeDataSourceObjectType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Only the type id of the previous element's result is examined; scope, context and the
        ''' argument count are ignored here and are handled in Execute.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This matches only data-source elements, so Execute calls SetSortOrder on
            ' prev.result.Obj without a further type check.
            If accessor.prev.result.TypeId = OfficeOfficeDataSourceObjectType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Each branch forwards exactly the parameters given and leaves later arguments out of
            ' the call. With fewer than three or more than six, no branch runs: SetSortOrder is
            ' not called, resolved is not set, and whatever accessor.result already held is
            ' returned.
            If accessor.Has3Params Then
                ' The branches are tested from three up to six, so the first HasNParams that is
                ' true decides how many arguments reach SetSortOrder.
                Dim subject = accessor.prev.result.Obj
                ' Every argument is parsed before SetSortOrder is called, so if a parse throws,
                ' the data source is not touched.
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                subject.SetSortOrder(value1, value2, value3)
                ' The data-source element itself is passed on, rather than EmptyType.Result, so a
                ' following step still works on the same data source.
                accessor.result = accessor.prev.result
                ' Setting resolved is left to the branches, so when no branch matches, resolved
                ' keeps whatever value it had before.
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim subject = accessor.prev.result.Obj
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' With four arguments, param1 to param4 fill the registered positions SortField1
                ' through SortAscending2, and the last two positions are simply left out of the
                ' call.
                subject.SetSortOrder(value1, value2, value3, value4)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim subject = accessor.prev.result.Obj
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                subject.SetSortOrder(value1, value2, value3, value4, value5)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim subject = accessor.prev.result.Obj
                Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim value6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Here all six registered positions are filled, which is the largest count any
                ' branch handles.
                subject.SetSortOrder(value1, value2, value3, value4, value5, value6)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' After a matching branch, this is the previous element's result, so the data source
            ' can be passed on to a following step.
            Return accessor.result
        End Function
    End Class
End Class
