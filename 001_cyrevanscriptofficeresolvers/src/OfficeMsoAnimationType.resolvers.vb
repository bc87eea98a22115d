Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF finds this class through the IElementResolver export. Dropping the attribute leaves the
''' resolver unloaded with no compile error. Each resolver in this file maps one animation name to
''' one fixed integer and takes no arguments.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoAnimationGestureRightResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the resolver's only action. Without this Add the resolver has no action and can
    ''' answer nothing.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' None: this action carries no extra attribute flags.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        ' Each call builds a fresh action object with New and appends it to _actions, so no two
        ' resolver instances share one action object.
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Script-facing name in mixed case. Id below is the all-lower-case form of the same
            ' name.
            Return "msoAnimationGestureRight"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Must match the IntegerType result built in Execute.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Every resolver in this file shares this subject type.
            Return OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance. Its form is "office.msoanimationtype."
    ''' followed by Name in lower case.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            ' Worked example: Name "msoAnimationGestureRight" in lower case is
            ' "msoanimationgestureright". Prefixed with "office.msoanimationtype." it gives
            ' exactly this literal. Neither string is computed from the other, so renaming the
            ' resolver means editing both by hand.
            Return "office.msoanimationtype.msoanimationgestureright"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Returns the shared Id so the instance id and the type-level id cannot drift apart.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' "constant" is the image key on every resolver here.
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Every resolver nests a class with this same name. Each one is scoped to its outer class, so
    ''' New action_noparam in InitializeMetadata always builds that class's own action. A copied
    ''' resolver still needs its Execute literal changed.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' "noparam" names this action. The subject and result type ids passed here must stay
            ' equal to the resolver's SubjectTypeIds and ResultTypeIds, or the action and its
            ' resolver describe different types.
            MyBase.New("noparam", attributes, OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' CanHandle reads only accessor.Has0Params and writes nothing. Calling it any number of
        ''' times, or without a later Execute, leaves the accessor as it was.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Only a bare reference with no arguments is accepted. Any call that passes an
            ' argument is declined, and this resolver registers no other action that could take
            ' it.
            If accessor.Has0Params Then
                ' Reached for a bare msoAnimationGestureRight reference. Execute can then supply
                ' the value.
                Return True
            Else
                ' Reached as soon as the accessor carries even one argument. This action then
                ' declines the call, and the resolver has no other action to offer.
                Return False

            End If

        End Function


        ''' <summary>
        ''' Execute does not test Has0Params again. The zero-argument rule is kept only in
        ''' CanHandle, so Execute on its own stores 19 whatever the accessor holds.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' The literal 19 is the whole answer for msoAnimationGestureRight. Nothing computes or
            ' checks it, so the value scripts receive changes only by editing this number.
            Dim retVal As Result = IntegerType.Result(19)
            ' The result is stored before resolved is set, so the accessor is never marked
            ' resolved while still holding an earlier result.
            accessor.result = retVal
            ' resolved is set to True on every pass through Execute. Nothing in this class ever
            ' sets it back to False.
            accessor.resolved = True
            ' Returns the object just stored on the accessor rather than retVal, so the caller and
            ' the accessor hold the same result.
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Resolver for msoAnimationGestureUp, shaped like the one above. Only Name, Id and the literal in
''' Execute differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoAnimationGestureUpResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Same registration as GestureRight: one action with ResolverActionAttributes.None, and it is
    ''' the only entry this resolver adds to _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' action_noparam here resolves to the nested class inside msoAnimationGestureUpResolver,
        ' not to GestureRight's class of the same name. That is why this resolver's action returns
        ' 115.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lower-cased, this script name becomes "msoanimationgestureup", the part of Id after
            ' the shared prefix.
            Return "msoAnimationGestureUp"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The shared prefix "office.msoanimationtype." followed by "msoanimationgestureup".
            ' The two strings are kept in step only by hand.
            Return "office.msoanimationtype.msoanimationgestureup"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The ids passed to the base constructor match SubjectTypeIds and ResultTypeIds above:
            ' OfficeMsoAnimationTypeType.Id as subject and IntegerType.Id as result.
            MyBase.New("noparam", attributes, OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' True only when the reference has no arguments. This is the same test every action in
        ''' this file makes, so no resolver here accepts arguments.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            Else
                Return False

            End If

        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 115 for msoAnimationGestureUp. GestureRight above is 19, so values do not follow any
            ' order of names.
            Dim retVal As Result = IntegerType.Result(115)
            accessor.result = retVal
            accessor.resolved = True
            ' Returns the Result built from 115 that was just stored on the accessor, so the
            ' return value and accessor.result are the same object.
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Resolver for msoAnimationGetArtsy. Only Name, Id and the Execute literal differ from its
''' neighbours.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoAnimationGetArtsyResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        ' Appends the single noparam action. A lookup that reaches this resolver has only that one
        ' action to try.
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lower case of this Name is "msoanimationgetartsy". It must equal the tail of Id
            ' below for the naming form described on the first resolver to hold.
            Return "msoAnimationGetArtsy"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "office.msoanimationtype." plus "msoanimationgetartsy", i.e. the prefix followed by
            ' Name in lower case.
            Return "office.msoanimationtype.msoanimationgetartsy"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' With zero params Has0Params is True and CanHandle returns True. With one or more
            ' params it is False and CanHandle returns False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False

            End If

        End Function


        ''' <summary>
        ''' Execute reads neither scope nor context, so msoAnimationGetArtsy yields 100 in every
        ''' scope where it resolves.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 100 for msoAnimationGetArtsy. GetTechy and GetWizardy follow with 101 and 102.
            Dim retVal As Result = IntegerType.Result(100)
            accessor.result = retVal
            ' resolved becomes True only after result already holds the Result for 100.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Resolver for msoAnimationGetAttentionMajor. Only Name, Id and the Execute literal differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoAnimationGetAttentionMajorResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers only the noparam action. Like its neighbours, this resolver therefore never
    ''' answers a call that passes arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lower-cased, this Name is "msoanimationgetattentionmajor". The tail of Id must match
            ' it, and the two strings differ only in letter case.
            Return "msoAnimationGetAttentionMajor"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Built from the shared prefix "office.msoanimationtype." followed by
            ' "msoanimationgetattentionmajor".
            Return "office.msoanimationtype.msoanimationgetattentionmajor"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Has0Params alone decides the outcome: True for a bare reference, False once any
            ' argument is present.
            If accessor.Has0Params Then
                Return True
            Else
                Return False

            End If

        End Function


        ''' <summary>
        ''' Execute overwrites whatever accessor.result held before. Calling it twice on one
        ''' accessor leaves the same value 11 and resolved still True.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 11 for msoAnimationGetAttentionMajor. The Minor variant below returns 12.
            Dim retVal As Result = IntegerType.Result(11)
            accessor.result = retVal
            accessor.resolved = True
            ' The caller receives the same Result object that now sits in accessor.result, so
            ' either can be read afterwards.
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Resolver for msoAnimationGetAttentionMinor. Only Name, Id and the Execute literal differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoAnimationGetAttentionMinorResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        ' The action added here is this class's own nested action_noparam, which returns 12.
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lower-cased, this Name is "msoanimationgetattentionminor". That is the part of Id
            ' after the prefix.
            Return "msoAnimationGetAttentionMinor"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefix "office.msoanimationtype." followed by "msoanimationgetattentionminor". A
            ' typo in either this string or Name breaks the lower-case rule that links them.
            Return "office.msoanimationtype.msoanimationgetattentionminor"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids here repeat those returned by SubjectTypeIds and
            ' ResultTypeIds in this class. Changing one side alone makes the action and its
            ' resolver describe different types.
            MyBase.New("noparam", attributes, OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' A bare msoAnimationGetAttentionMinor reference passes this test. Any call with
            ' arguments fails it.
            If accessor.Has0Params Then
                Return True
            Else
                Return False

            End If

        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 12 for msoAnimationGetAttentionMinor, one above the Major variant's 11.
            Dim retVal As Result = IntegerType.Result(12)
            accessor.result = retVal
            accessor.resolved = True
            ' Returns the Result for 12 held on the accessor, not a new object.
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Resolver for msoAnimationGetTechy. Only Name, Id and the Execute literal differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoAnimationGetTechyResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        ' One action only, built with ResolverActionAttributes.None, as in every resolver of this
        ' file.
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' "msoAnimationGetTechy" lower-cased is "msoanimationgettechy", the suffix of Id
            ' below.
            Return "msoAnimationGetTechy"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "office.msoanimationtype." followed by "msoanimationgettechy".
            Return "office.msoanimationtype.msoanimationgettechy"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' The If and Else branches return exactly the value of accessor.Has0Params. A
            ' zero-argument reference gives True, and anything else gives False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False

            End If

        End Function


        ''' <summary>
        ''' Execute reads no state of its own. Its whole output is the fixed Result for 101 written
        ''' onto the accessor.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 101 for msoAnimationGetTechy, between GetArtsy at 100 and GetWizardy at 102.
            Dim retVal As Result = IntegerType.Result(101)
            accessor.result = retVal
            ' Set after result is stored, so a reader that sees resolved as True also finds the
            ' Result for 101 in place.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Resolver for msoAnimationGetWizardy. Only Name, Id and the Execute literal differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoAnimationGetWizardyResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        ' Registers the nested action below. It is the only action this resolver will offer.
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lower-cased, "msoAnimationGetWizardy" becomes "msoanimationgetwizardy", which Id
            ' repeats after the prefix.
            Return "msoAnimationGetWizardy"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "office.msoanimationtype." plus "msoanimationgetwizardy".
            Return "office.msoanimationtype.msoanimationgetwizardy"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' True only for a reference with no arguments. Any argument makes CanHandle decline.
            If accessor.Has0Params Then
                Return True
            Else
                Return False

            End If

        End Function


        ''' <summary>
        ''' Does not recheck the argument count. A caller that skips CanHandle still gets 102 stored
        ''' on the accessor.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 102 for msoAnimationGetWizardy.
            Dim retVal As Result = IntegerType.Result(102)
            accessor.result = retVal
            accessor.resolved = True
            ' The Result for 102 goes back to the caller as the same object that accessor.result
            ' holds.
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Resolver for msoAnimationGoodbye. Only Name, Id and the Execute literal differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoAnimationGoodbyeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        ' Adds this class's only action. Without another action, calls with arguments to
        ' msoAnimationGoodbye are never handled.
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lower-cased, this Name is "msoanimationgoodbye", the end of Id below.
            Return "msoAnimationGoodbye"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "office.msoanimationtype." followed by "msoanimationgoodbye".
            Return "office.msoanimationtype.msoanimationgoodbye"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' A bare msoAnimationGoodbye reference passes. A reference with one or more arguments
            ' fails.
            If accessor.Has0Params Then
                Return True
            Else
                Return False

            End If

        End Function


        ''' <summary>
        ''' Neither scope nor context is read, so the stored value is 3 wherever msoAnimationGoodbye
        ''' resolves.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 3 for msoAnimationGoodbye. Greeting is 2 and Idle is 1, so these three run in
            ' reverse of their file order.
            Dim retVal As Result = IntegerType.Result(3)
            accessor.result = retVal
            ' Marks the accessor resolved only after result holds the Result for 3.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Resolver for msoAnimationGreeting. Only Name, Id and the Execute literal differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoAnimationGreetingResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        ' Registers the one noparam action, built from this class's own nested type.
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' "msoAnimationGreeting" lower-cased is "msoanimationgreeting", which Id repeats after
            ' the prefix.
            Return "msoAnimationGreeting"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "office.msoanimationtype." plus "msoanimationgreeting".
            Return "office.msoanimationtype.msoanimationgreeting"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' The whole decision rests on Has0Params: True for zero arguments, False otherwise.
            If accessor.Has0Params Then
                Return True
            Else
                Return False

            End If

        End Function


        ''' <summary>
        ''' Overwrites any earlier accessor.result with the Result for 2 and always ends with
        ''' resolved set to True.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 2 for msoAnimationGreeting.
            Dim retVal As Result = IntegerType.Result(2)
            accessor.result = retVal
            accessor.resolved = True
            ' Returns the stored Result for 2 rather than the local retVal. Both refer to the same
            ' object at this point.
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Resolver for msoAnimationIdle. Only Name, Id and the Execute literal differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoAnimationIdleResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        ' One action with ResolverActionAttributes.None. It is the only thing InitializeMetadata
        ' adds.
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lower-cased, "msoAnimationIdle" is "msoanimationidle", the tail of Id.
            Return "msoAnimationIdle"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "office.msoanimationtype." followed by "msoanimationidle".
            Return "office.msoanimationtype.msoanimationidle"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Only a zero-argument reference to msoAnimationIdle is accepted.
            If accessor.Has0Params Then
                Return True
            Else
                Return False

            End If

        End Function


        ''' <summary>
        ''' Does not check the argument count itself. It stores the Result for 1 whenever it is
        ''' called.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 1 for msoAnimationIdle, the smallest value in this file.
            Dim retVal As Result = IntegerType.Result(1)
            accessor.result = retVal
            accessor.resolved = True
            ' Hands back the same Result for 1 that the accessor now holds.
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Resolver for msoAnimationListensToComputer. Only Name, Id and the Execute literal differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoAnimationListensToComputerResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        ' Adds the nested action below, so msoAnimationListensToComputer answers only bare
        ' references.
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Worked example of the Id rule: "msoAnimationListensToComputer" lower-cased is
            ' "msoanimationlistenstocomputer", with every capital, including the inner T and C,
            ' folded.
            Return "msoAnimationListensToComputer"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "office.msoanimationtype." plus "msoanimationlistenstocomputer". A missed capital in
            ' the lower-casing would leave this out of step with Name.
            Return "office.msoanimationtype.msoanimationlistenstocomputer"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' True for a bare reference. Any argument makes Has0Params False and the action
            ' declines.
            If accessor.Has0Params Then
                Return True
            Else
                Return False

            End If

        End Function


        ''' <summary>
        ''' Execute reads no parameter except accessor, so the result is 26 whatever the resolver,
        ''' scope or context.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 26 for msoAnimationListensToComputer.
            Dim retVal As Result = IntegerType.Result(26)
            accessor.result = retVal
            ' Set only after accessor.result holds the Result for 26.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Resolver for msoAnimationLookDownLeft. Only Name, Id and the Execute literal differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoAnimationLookDownLeftResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        ' Registers the single noparam action from this class's nested type.
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' "msoAnimationLookDownLeft" lower-cased is "msoanimationlookdownleft", the suffix Id
            ' carries.
            Return "msoAnimationLookDownLeft"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "office.msoanimationtype." followed by "msoanimationlookdownleft". It differs from
            ' LookDown's Id only by the trailing "left".
            Return "office.msoanimationtype.msoanimationlookdownleft"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Accepts only the zero-argument form of msoAnimationLookDownLeft.
            If accessor.Has0Params Then
                Return True
            Else
                Return False

            End If

        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 105 for msoAnimationLookDownLeft. LookDown is 104 and LookDownRight is 106, although
            ' LookDown comes after this class in the file.
            Dim retVal As Result = IntegerType.Result(105)
            accessor.result = retVal
            accessor.resolved = True
            ' Returns the Result for 105 now stored on the accessor.
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Resolver for msoAnimationLookDown. Only Name, Id and the Execute literal differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoAnimationLookDownResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        ' One action, built with ResolverActionAttributes.None, is the whole metadata of this
        ' resolver.
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lower-cased, "msoAnimationLookDown" is "msoanimationlookdown". The LookDownLeft and
            ' LookDownRight names extend it, but each resolver keeps its own Id.
            Return "msoAnimationLookDown"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "office.msoanimationtype." plus "msoanimationlookdown".
            Return "office.msoanimationtype.msoanimationlookdown"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Zero arguments give True. One or more give False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False

            End If

        End Function


        ''' <summary>
        ''' Stores the Result for 104 without rechecking the argument count. The zero-argument rule
        ''' sits in CanHandle only.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 104 for msoAnimationLookDown, the lowest of the look values from 104 to 108.
            Dim retVal As Result = IntegerType.Result(104)
            accessor.result = retVal
            accessor.resolved = True
            ' The caller and the accessor end up holding the same Result for 104.
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Resolver for msoAnimationLookDownRight. Only Name, Id and the Execute literal differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoAnimationLookDownRightResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        ' Adds the one noparam action defined inside this class.
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' "msoAnimationLookDownRight" lower-cased is "msoanimationlookdownright", which Id
            ' repeats after the prefix.
            Return "msoAnimationLookDownRight"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "office.msoanimationtype." followed by "msoanimationlookdownright".
            Return "office.msoanimationtype.msoanimationlookdownright"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Only a bare msoAnimationLookDownRight reference passes this test.
            If accessor.Has0Params Then
                Return True
            Else
                Return False

            End If

        End Function


        ''' <summary>
        ''' Writes the Result for 106 over any earlier accessor.result and leaves resolved as True.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 106 for msoAnimationLookDownRight.
            Dim retVal As Result = IntegerType.Result(106)
            accessor.result = retVal
            accessor.resolved = True
            ' Returns the Result for 106 held on the accessor.
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Resolver for msoAnimationLookLeft. Only Name, Id and the Execute literal differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoAnimationLookLeftResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        ' Registers the single noparam action for msoAnimationLookLeft.
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lower-cased, "msoAnimationLookLeft" is "msoanimationlookleft", the tail of Id.
            Return "msoAnimationLookLeft"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "office.msoanimationtype." plus "msoanimationlookleft".
            Return "office.msoanimationtype.msoanimationlookleft"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' True for zero arguments, False as soon as any argument is given.
            If accessor.Has0Params Then
                Return True
            Else
                Return False

            End If

        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 107 for msoAnimationLookLeft, one below LookRight's 108.
            Dim retVal As Result = IntegerType.Result(107)
            accessor.result = retVal
            ' Set after the Result for 107 is in place on the accessor.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Resolver for msoAnimationLookRight. Only Name, Id and the Execute literal differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoAnimationLookRightResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        ' Adds the one action. No other action is registered, so arguments are never accepted.
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' "msoAnimationLookRight" lower-cased is "msoanimationlookright", the part of Id after
            ' the prefix.
            Return "msoAnimationLookRight"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "office.msoanimationtype." followed by "msoanimationlookright".
            Return "office.msoanimationtype.msoanimationlookright"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Accepts only a bare msoAnimationLookRight reference. Any argument makes CanHandle
            ' return False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False

            End If

        End Function


        ''' <summary>
        ''' Execute reads no scope or context, so 108 is stored on every call, without rechecking
        ''' the argument count.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 108 for msoAnimationLookRight, the highest value in this file.
            Dim retVal As Result = IntegerType.Result(108)
            accessor.result = retVal
            accessor.resolved = True
            ' Returns the Result for 108 that the accessor now holds, the same object the caller
            ' and the accessor share.
            Return accessor.result
        End Function

    End Class

End Class
