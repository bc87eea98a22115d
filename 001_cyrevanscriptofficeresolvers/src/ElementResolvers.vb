' Exposes a set of named integer constants to the script engine, with one resolver class per chart
' element name. Each class is exported through MEF under the IElementResolver contract so that a
' composition container can discover it. Each resolver declares an OfficeMsoChartElementTypeType
' subject and an IntegerType result, and registers a single nested action_noparam in
' InitializeMetadata. When a reference is resolved, CanHandle accepts it only if the accessor
' carries no parameters. Execute then writes a fixed IntegerType result into the accessor, marks
' it resolved and returns that same result. The classes share no state and differ only in Name, Id
' and the integer their action returns.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "values"
''' <summary>
''' The Export attribute registers the class with MEF under the IElementResolver contract. Without
''' it, a container importing that contract would not see this constant, even though the class still
''' compiles.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoElementSecondaryValueAxisNoneResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Registers the only action this resolver offers. Because _actions gets no other entry here, a
    ''' reference that carries arguments finds no action in this resolver that accepts it.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The attribute flags come from the raw value 128 cast to ResolverActionAttributes. Every
        ' resolver in this file passes the same value, so a change meant for one resolver has to
        ' be made in that class alone.
        Dim a As New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(a)
    End Sub
    ''' <summary>
    ''' Name keeps the mixed-case spelling. Id below is the same text lowercased and placed under
    ''' the 'office.msochartelementtype.' prefix.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementSecondaryValueAxisNone"
        End Get
    End Property
    ''' <summary>
    ''' The integer type id declared here has to match the result type id passed to action_noparam's
    ''' base constructor, since the action produces an IntegerType result.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' The subject type id is repeated in the action's base constructor call, so changing the
    ''' subject here without changing it there leaves the resolver and its action declaring
    ''' different subjects.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' This property is Shared, so other code can read the id without creating an instance. TypeId
    ''' returns this same string, so the two cannot drift apart. Every Id in this file is distinct,
    ''' and a copied class that kept an old Id would share it with the class it was copied from.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementsecondaryvalueaxisnone"
        End Get
    End Property
    ''' <summary>
    ''' Delegates to the Shared Id rather than repeating the literal, so the instance and static
    ''' views of the id always agree.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' Every resolver in this file reports the same 'constant' image key, regardless of its region.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' The action is nested per resolver, so each class owns its own action_noparam type. Editing
    ''' this one leaves the identically named actions of the other resolvers unchanged.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        ''' <summary>
        ''' Takes only the attribute flags. The action name and both type ids are fixed inside this
        ''' constructor.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            ' The base constructor receives the action name 'noparam', the caller's flags, then
            ' the subject type id and the result type id, in that order. Swapping the two ids
            ' would declare the action as producing a chart element type from an integer.
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Ignores resolver, scope and context and decides on the parameter count alone.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only when the accessor has no parameters. For example,
            ' msoElementSecondaryValueAxisNone written with one argument gets False, and this
            ' action is not chosen for it.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        ''' <summary>
        ''' Execute repeats no parameter check; the guard on parameter count lives only in
        ''' CanHandle.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Wraps the fixed integer 362 in an IntegerType result. The value is the same on every
            ' call and depends on nothing in scope or context.
            Dim res As Result = cyrevan.script.common.IntegerType.Result(362)
            ' The result is stored before resolved is set to True, so by the time the flag is
            ' raised the accessor already holds the value.
            accessor.result = res
            accessor.resolved = True
            ' Returns the object just stored on the accessor, so the caller gets the same Result
            ' whether it reads the return value or accessor.result.
            Return accessor.result
        End Function
    End Class         'action_noparam
End Class         'msoElementSecondaryValueAxisNoneResolver

''' <summary>
''' This resolver has the same shape as the previous one; only Name, Id and the returned integer
''' differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoElementSecondaryValueAxisShowResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' One action, built with the same 128 flags as the other resolvers in this file.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementSecondaryValueAxisShow"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' The Id is Name lowercased under the shared prefix: 'msoElementSecondaryValueAxisShow'
    ''' becomes 'office.msochartelementtype.msoelementsecondaryvalueaxisshow'.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementsecondaryvalueaxisshow"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' This nested type is separate from the None resolver's action_noparam despite sharing its
    ''' name.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        ''' <summary>
        ''' The outcome is the same as in the sibling actions: it depends only on Has0Params.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A reference with zero parameters passes. One or more parameters returns False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 363, one above the None resolver's 362 and one below Thousands' 364.
            Dim res As Result = cyrevan.script.common.IntegerType.Result(363)
            accessor.result = res
            accessor.resolved = True
            ' The caller receives the Result that the accessor now holds, with resolved already
            ' True.
            Return accessor.result
        End Function
    End Class         'action_noparam
End Class         'msoElementSecondaryValueAxisShowResolver

''' <summary>
''' This is the last of the three value-axis resolvers in this region. The region's integers run
''' 362, 363, 364 in the order the classes appear.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoElementSecondaryValueAxisThousandsResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Adds the single no-parameter action. With an empty _actions, this resolver would accept no
    ''' reference at all.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementSecondaryValueAxisThousands"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' The Id follows the same rule: the lowercased Name appended to 'office.msochartelementtype.'.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementsecondaryvalueaxisthousands"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Owns the action that returns this resolver's constant.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Returns True only for zero parameters.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Example: resolving msoElementSecondaryValueAxisThousands with no arguments makes
            ' CanHandle return True, and Execute stores and returns the integer 364.
            Dim res As Result = cyrevan.script.common.IntegerType.Result(364)
            accessor.result = res
            ' Marks the accessor resolved after the result is in place.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class         'action_noparam
End Class         'msoElementSecondaryValueAxisThousandsResolver
#End Region

#Region "titles"
''' <summary>
''' The titles region lists its classes alphabetically rather than by value: AdjacentToAxis 319,
''' BelowAxis 320, Horizontal 323, None 318, Rotated 321, Vertical 322. Together these cover 318
''' through 323 with no gaps or repeats.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoElementSecondaryValueAxisTitleAdjacentToAxisResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Same flags and single action as every other resolver here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementSecondaryValueAxisTitleAdjacentToAxis"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' The full lowercased name under the shared prefix keeps this Id apart from the others, even
    ''' though they all start the same way.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementsecondaryvalueaxistitleadjacenttoaxis"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' The action for the AdjacentToAxis title constant.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Parameter count alone decides acceptance.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Has0Params True gives True. Any argument gives False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 319. None, further down, holds the lowest value of this region at 318.
            Dim res As Result = cyrevan.script.common.IntegerType.Result(319)
            accessor.result = res
            accessor.resolved = True
            ' Returns the same object that was assigned to accessor.result.
            Return accessor.result
        End Function
    End Class         'action_noparam
End Class         'msoElementSecondaryValueAxisTitleAdjacentToAxisResolver

''' <summary>
''' BelowAxis resolver, second in alphabetical order and second lowest in value among the title
''' resolvers after None.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoElementSecondaryValueAxisTitleBelowAxisResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Registers its one action on _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementSecondaryValueAxisTitleBelowAxis"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' The Id is 'msoElementSecondaryValueAxisTitleBelowAxis' lowercased under the prefix.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementsecondaryvalueaxistitlebelowaxis"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Nested action producing the BelowAxis integer.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Rejects any accessor carrying parameters.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 320, one above AdjacentToAxis.
            Dim res As Result = cyrevan.script.common.IntegerType.Result(320)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class         'action_noparam
End Class         'msoElementSecondaryValueAxisTitleBelowAxisResolver

''' <summary>
''' The Horizontal title resolver sits third alphabetically but holds the highest value in the
''' titles region.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoElementSecondaryValueAxisTitleHorizontalResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' One action only, with flags 128.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementSecondaryValueAxisTitleHorizontal"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' The Id is the lowercased Name under the shared prefix.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementsecondaryvalueaxistitlehorizontal"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' The action for the Horizontal constant.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero parameters is the only accepted case.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 323, the top of the 318 to 323 title range.
            Dim res As Result = cyrevan.script.common.IntegerType.Result(323)
            accessor.result = res
            ' Resolved is set only after result is assigned.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class         'action_noparam
End Class         'msoElementSecondaryValueAxisTitleHorizontalResolver

''' <summary>
''' The None title resolver appears fourth alphabetically but carries the lowest title value.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoElementSecondaryValueAxisTitleNoneResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Adds the single no-parameter action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementSecondaryValueAxisTitleNone"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' The Id ends in 'titlenone', the lowercased tail of Name.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementsecondaryvalueaxistitlenone"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' The action for the None title constant.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only when the accessor has no parameters.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 318, the lowest value among the six title resolvers.
            Dim res As Result = cyrevan.script.common.IntegerType.Result(318)
            accessor.result = res
            accessor.resolved = True
            ' The return value and accessor.result are the same Result.
            Return accessor.result
        End Function
    End Class         'action_noparam
End Class         'msoElementSecondaryValueAxisTitleNoneResolver

''' <summary>
''' The Rotated title resolver's value of 321 sits between BelowAxis's 320 and Vertical's 322.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoElementSecondaryValueAxisTitleRotatedResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Registers the one action with the shared 128 flags.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementSecondaryValueAxisTitleRotated"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' The Id is Name lowercased under the shared prefix.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementsecondaryvalueaxistitlerotated"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' The action for the Rotated constant.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any argument makes this False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Example: msoElementSecondaryValueAxisTitleRotated with no arguments resolves to 321.
            Dim res As Result = cyrevan.script.common.IntegerType.Result(321)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class         'action_noparam
End Class         'msoElementSecondaryValueAxisTitleRotatedResolver

''' <summary>
''' Last of the title resolvers, returning 322.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoElementSecondaryValueAxisTitleVerticalResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' The only entry added to _actions for this resolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementSecondaryValueAxisTitleVertical"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' The Id is 'msoelementsecondaryvalueaxistitlevertical' under the prefix.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementsecondaryvalueaxistitlevertical"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' The action for the Vertical constant.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' True for zero parameters, False otherwise.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 322, one below Horizontal's 323.
            Dim res As Result = cyrevan.script.common.IntegerType.Result(322)
            accessor.result = res
            accessor.resolved = True
            ' Hands back the stored Result.
            Return accessor.result
        End Function
    End Class         'action_noparam
End Class         'msoElementSecondaryValueAxisTitleVerticalResolver
#End Region

#Region "gridlines"
''' <summary>
''' The secondary value gridline resolvers cover 336 to 339: None 336, Minor 337, Major 338,
''' MinorMajor 339. The two series axis resolvers at the end of this region return 346 and 347.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoElementSecondaryValueGridLinesMajorResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Registers the one action, with flags 128.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementSecondaryValueGridLinesMajor"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' The Id is the lowercased Name, including the 'gridlines' spelling, under the prefix.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementsecondaryvaluegridlinesmajor"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' The action for the Major gridline constant.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only when no parameters are present.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 338, between Minor's 337 and MinorMajor's 339.
            Dim res As Result = cyrevan.script.common.IntegerType.Result(338)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class         'action_noparam
End Class         'msoElementSecondaryValueGridLinesMajorResolver

''' <summary>
''' The MinorMajor gridline resolver, the highest of the four secondary value gridline values.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoElementSecondaryValueGridLinesMinorMajorResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Single action, shared flags.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementSecondaryValueGridLinesMinorMajor"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' The Id is the lowercased 'msoElementSecondaryValueGridLinesMinorMajor' under the prefix.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementsecondaryvaluegridlinesminormajor"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' The action for the MinorMajor constant.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A call with arguments is rejected.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 339, one above Major.
            Dim res As Result = cyrevan.script.common.IntegerType.Result(339)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class         'action_noparam
End Class         'msoElementSecondaryValueGridLinesMinorMajorResolver

''' <summary>
''' The Minor gridline resolver returns 337.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoElementSecondaryValueGridLinesMinorResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' One action, registered on _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementSecondaryValueGridLinesMinor"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' The Id is lowercased under the shared prefix.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementsecondaryvaluegridlinesminor"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' The action for the Minor constant.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a parameterless accessor gets True.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 337, one above None's 336.
            Dim res As Result = cyrevan.script.common.IntegerType.Result(337)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class         'action_noparam
End Class         'msoElementSecondaryValueGridLinesMinorResolver

''' <summary>
''' The None gridline resolver, the lowest secondary value gridline value.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoElementSecondaryValueGridLinesNoneResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Adds the no-parameter action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementSecondaryValueGridLinesNone"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' The Id ends in 'gridlinesnone'.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementsecondaryvaluegridlinesnone"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' The action for the None gridline constant.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero parameters gives True.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 336, the bottom of the 336 to 339 range.
            Dim res As Result = cyrevan.script.common.IntegerType.Result(336)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class         'action_noparam
End Class         'msoElementSecondaryValueGridLinesNoneResolver

''' <summary>
''' The first of the two series axis gridline resolvers. Its value continues from neither the
''' secondary value group nor the title group.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoElementSeriesAxisGridLinesMajorResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Registers the single action, like every resolver here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementSeriesAxisGridLinesMajor"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' The 'msoelementseriesaxis' part of the Id keeps it distinct from the secondary value ids
    ''' above.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementseriesaxisgridlinesmajor"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' The action for the series axis Major constant.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts a parameterless accessor only.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 346, one below the MinorMajor series axis value that follows.
            Dim res As Result = cyrevan.script.common.IntegerType.Result(346)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class         'action_noparam
End Class         'msoElementSeriesAxisGridLinesMajorResolver

''' <summary>
''' The last resolver in the file, returning 347.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoElementSeriesAxisGridLinesMinorMajorResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' One action with flags 128.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementSeriesAxisGridLinesMinorMajor"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' The Id is the lowercased Name under the shared prefix.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype.msoelementseriesaxisgridlinesminormajor"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' The action for the series axis MinorMajor constant.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any parameter makes this False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Example: msoElementSeriesAxisGridLinesMinorMajor with no arguments resolves to 347.
            Dim res As Result = cyrevan.script.common.IntegerType.Result(347)
            accessor.result = res
            accessor.resolved = True
            ' Returns the Result just placed on the accessor.
            Return accessor.result
        End Function
    End Class         'action_noparam
End Class         'msoElementSeriesAxisGridLinesMinorMajorResolver
#End Region
