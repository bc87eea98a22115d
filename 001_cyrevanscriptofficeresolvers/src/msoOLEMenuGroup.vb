' Exposes Office enumeration constants to the script engine as exported resolvers: one class per
' enumeration member, plus one container class each for the numbered-bullet-style and
' OLE-menu-group enumerations. A container resolver takes an OfficeType subject and yields a
' Result that holds only the enumeration's type id. A member resolver takes that same type id as
' its subject and yields a fixed integer through IntegerType.Result. Each class registers one
' action_noparam in InitializeMetadata; the action accepts only accessors with no parameters,
' writes its result and resolved flag back onto the accessor, and returns that same result. Each
' class carries an Export attribute for IElementResolver, which is how MEF composition discovers
' it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

' This is the msoBulletThaiNumParenBoth class.
'Chinese uppercase numbers (Thai style) with parentheses on both sides

'*************************************************************************************************
'class msoBulletThaiNumParenBothResolver
'*************************************************************************************************
<Export(GetType(IElementResolver))> _
Public Class msoBulletThaiNumParenBothResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers this resolver's only action. Passing IsEnumeration sets it apart from the two
    ''' container resolvers in this file, which pass ResolverActionAttributes.None.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim msoBulletThaiNumParenBothaction_noparam As msoBulletThaiNumParenBothResolver.action_noparam = New msoBulletThaiNumParenBothResolver.action_noparam(ResolverActionAttributes.IsEnumeration) 'tke_isEnumeration
        ' The action goes into the inherited _actions collection. This override adds only this one
        ' action, so the resolver's behaviour comes from action_noparam alone.
        _actions.Add(msoBulletThaiNumParenBothaction_noparam)
    End Sub

    ''' <summary>
    ''' Keeps the constant's mixed casing. Id below holds the same text lowercased, after the
    ''' enumeration prefix.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBulletThaiNumParenBoth"
        End Get
    End Property

    ''' <summary>
    ''' The integer result type matches the last argument that action_noparam passes to its base
    ''' constructor, so the resolver and its action describe the same output.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the numbered-bullet-style type, which is also the result type of
    ''' MsoNumberedBulletStyleResolver further down. That match is what links the container's output
    ''' to this member.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoNumberedBulletStyleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance. Its text is the container Id
    ''' "office.msonumberedbulletstyle" plus a dot and the lowercased member name.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msonumberedbulletstyle.msobulletthainumparenboth"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so asking an instance and asking the class give the same string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' "constant" is the image key used by every member resolver in this file. The two container
    ''' resolvers return their own lowercased names instead.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Each resolver class nests its own action_noparam. InitializeMetadata refers to it by its
    ''' qualified name, so the many identically named nested classes in this file do not clash.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Passes four things to ElementResolverAction: the action name "noparam", the
            ' attributes chosen in InitializeMetadata, then the subject and result type ids. The
            ' ids come in the same subject-then-result order as the outer class's SubjectTypeIds
            ' and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoNumberedBulletStyleType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Decides solely on accessor.Has0Params and ignores resolver, scope and context. An access
        ''' that supplies one argument gets False from this action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' No input changes the outcome: every call produces the same constant value and stores it
        ''' on the accessor.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Wraps 35 in a Result through IntegerType.Result. Among the Thai-number bullet
            ' resolvers here, the values run 33 for Period, 34 for ParenRight and 35 for
            ' ParenBoth.
            Dim actionResult As Result = IntegerType.Result(35)
            ' The result is stored on the accessor before the flag below is raised. By the time
            ' resolved reads True, result already holds the value.
            accessor.result = actionResult
            accessor.resolved = True
            ' Returns the same object just stored on the accessor, so a caller can read the value
            ' from either the return or accessor.result.
            Return accessor.result

        End Function
    End Class
End Class


' This is the msoBulletThaiNumParenRight class.
'Chinese uppercase numbers (Thai style) with parenthesis on right side

'*************************************************************************************************
'class msoBulletThaiNumParenRightResolver
'*************************************************************************************************
<Export(GetType(IElementResolver))> _
Public Class msoBulletThaiNumParenRightResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Same single-action registration as the ParenBoth resolver, again flagged IsEnumeration.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim msoBulletThaiNumParenRightaction_noparam As msoBulletThaiNumParenRightResolver.action_noparam = New msoBulletThaiNumParenRightResolver.action_noparam(ResolverActionAttributes.IsEnumeration) 'tke_isEnumeration
        _actions.Add(msoBulletThaiNumParenRightaction_noparam)
    End Sub

    ''' <summary>
    ''' The name differs from its neighbour only in the ParenRight suffix. Id below follows the same
    ''' lowercase-with-prefix rule.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBulletThaiNumParenRight"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Subject and result ids match the other bullet members, so these resolvers differ only in
    ''' their names, ids and returned number.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoNumberedBulletStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Shares the "office.msonumberedbulletstyle." prefix with every bullet member; only
            ' the last segment distinguishes it from ParenBoth.
            Return "office.msonumberedbulletstyle.msobulletthainumparenright"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Uses the common member image key rather than a per-constant one.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Same base arguments as the other bullet actions: "noparam", the given attributes,
            ' the bullet-style subject id and the integer result id.
            MyBase.New("noparam", attributes, OfficeMsoNumberedBulletStyleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any accessor carrying parameters is refused. This constant takes no arguments.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Yields 34, one below ParenBoth's 35 and one above ThaiNumPeriod's 33.
            Dim actionResult As Result = IntegerType.Result(34)
            accessor.result = actionResult
            ' Sets the flag only after the result field is filled, matching the order used in
            ' every action in this file.
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class


' This is the msoBulletThaiNumPeriod class.
'Chinese uppercase numbers (Thai style) with a period

'*************************************************************************************************
'class msoBulletThaiNumPeriodResolver
'*************************************************************************************************
<Export(GetType(IElementResolver))> _
Public Class msoBulletThaiNumPeriodResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers one IsEnumeration action, exactly like the other bullet member resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim msoBulletThaiNumPeriodaction_noparam As msoBulletThaiNumPeriodResolver.action_noparam = New msoBulletThaiNumPeriodResolver.action_noparam(ResolverActionAttributes.IsEnumeration) 'tke_isEnumeration
        _actions.Add(msoBulletThaiNumPeriodaction_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBulletThaiNumPeriod"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Subject is the bullet-style type and result is IntegerType, the same pairing as the other
    ''' bullet members.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoNumberedBulletStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The lowercased name under the shared bullet-style prefix. Id and Name hold the same
            ' words in different casing.
            Return "office.msonumberedbulletstyle.msobulletthainumperiod"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Returns the shared Id, so instance and class lookups agree.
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

        Public Sub New(attributes As ResolverActionAttributes)
            ' The constructor arguments mirror the outer class's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoNumberedBulletStyleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns True only for a parameterless access.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Yields 33, the lowest of the three Thai-number bullet values (33, 34, 35).
            Dim actionResult As Result = IntegerType.Result(33)
            accessor.result = actionResult
            accessor.resolved = True
            ' The returned object is the one now held in accessor.result.
            Return accessor.result

        End Function
    End Class
End Class


' This is the msoBulletTradChinPeriod class.
'Traditional Chinese numbers followed by a period

'*************************************************************************************************
'class msoBulletTradChinPeriodResolver
'*************************************************************************************************
<Export(GetType(IElementResolver))> _
Public Class msoBulletTradChinPeriodResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One action with IsEnumeration, added to the inherited _actions collection.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim msoBulletTradChinPeriodaction_noparam As msoBulletTradChinPeriodResolver.action_noparam = New msoBulletTradChinPeriodResolver.action_noparam(ResolverActionAttributes.IsEnumeration) 'tke_isEnumeration
        _actions.Add(msoBulletTradChinPeriodaction_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' A traditional-Chinese bullet member. Its number below falls outside the Thai run of
            ' 33 to 35.
            Return "msoBulletTradChinPeriod"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Shares the bullet-style subject with every other bullet member, so all five bullet
            ' resolvers accept the same kind of subject.
            Return OfficeMsoNumberedBulletStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The member id under "office.msonumberedbulletstyle.", in lowercase.
            Return "office.msonumberedbulletstyle.msobullettradchinperiod"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Same "constant" image key as the other members.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The base receives the bullet-style subject id and the integer result id, in that
            ' order.
            MyBase.New("noparam", attributes, OfficeMsoNumberedBulletStyleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Parameterless accesses only; anything with arguments gets False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Yields 22, one above TradChinPlain's 21. These two traditional-Chinese values form
            ' their own pair, apart from 33 to 35.
            Dim actionResult As Result = IntegerType.Result(22)
            accessor.result = actionResult
            accessor.resolved = True
            ' Returns the stored accessor result, not a fresh object.
            Return accessor.result

        End Function
    End Class
End Class


' This is the msoBulletTradChinPlain class.
'Traditional Chinese numbers

'*************************************************************************************************
'class msoBulletTradChinPlainResolver
'*************************************************************************************************
<Export(GetType(IElementResolver))> _
Public Class msoBulletTradChinPlainResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers a single IsEnumeration action like its neighbours.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim msoBulletTradChinPlainaction_noparam As msoBulletTradChinPlainResolver.action_noparam = New msoBulletTradChinPlainResolver.action_noparam(ResolverActionAttributes.IsEnumeration) 'tke_isEnumeration
        _actions.Add(msoBulletTradChinPlainaction_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The plain traditional-Chinese member; its Period sibling differs only in name, id
            ' and value.
            Return "msoBulletTradChinPlain"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoNumberedBulletStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The lowercased member id, following the same prefix pattern as the other bullet
            ' members.
            Return "office.msonumberedbulletstyle.msobullettradchinplain"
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

        Public Sub New(attributes As ResolverActionAttributes)
            ' Same base constructor call as the other bullet actions.
            MyBase.New("noparam", attributes, OfficeMsoNumberedBulletStyleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The decision rests only on the accessor's Has0Params flag.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Yields 21, the lowest value among the five bullet resolvers here (21, 22, 33, 34,
            ' 35).
            Dim actionResult As Result = IntegerType.Result(21)
            accessor.result = actionResult
            ' Raised after result is set, so a reader that sees resolved True also finds the
            ' value.
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class


' This is the msoNumberedBulletStyle class.

'*************************************************************************************************
'class MsoNumberedBulletStyleResolver
'*************************************************************************************************
<Export(GetType(IElementResolver))> _
Public Class MsoNumberedBulletStyleResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Unlike the member resolvers, this one passes ResolverActionAttributes.None. It yields the
    ''' bullet-style type itself rather than one of its integer constants.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim MsoNumberedBulletStyleaction_noparam As MsoNumberedBulletStyleResolver.action_noparam = New MsoNumberedBulletStyleResolver.action_noparam(ResolverActionAttributes.None) 'tke_none
        _actions.Add(MsoNumberedBulletStyleaction_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoNumberedBulletStyle"
        End Get
    End Property

    ''' <summary>
    ''' The result type here is the subject type of every bullet member resolver above. This is the
    ''' link that lets an Office value lead to the bullet constants.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoNumberedBulletStyleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Takes the general OfficeType as its subject, one level above the bullet members.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Every bullet member Id in this file begins with this string followed by a dot, for
            ' example "office.msonumberedbulletstyle.msobullettradchinplain".
            Return "office.msonumberedbulletstyle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Uses its own lowercased name as the image key, not the "constant" key shared by the
            ' members.
            Return "msonumberedbulletstyle"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject is OfficeType and the result is the bullet-style type, the reverse of
            ' what a member action expects as its subject.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoNumberedBulletStyleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Like the member actions, it accepts only an access with no parameters.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Builds a Result that carries a type id but no integer, unlike the members, which call
        ''' IntegerType.Result with a number.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim actionResult As Result = New Result()
            ' Tags the result with the bullet-style type id. This matches the SubjectTypeIds
            ' declared by the member resolvers above.
            actionResult.TypeId = OfficeMsoNumberedBulletStyleType.Id
            accessor.result = actionResult
            accessor.resolved = True
            ' Returns the same typed Result that was stored on the accessor.
            Return accessor.result

        End Function
    End Class
End Class


' This is the msoOLEMenuGroupContainer class.
'Container menu-group level

'*************************************************************************************************
'class msoOLEMenuGroupContainerResolver
'*************************************************************************************************
<Export(GetType(IElementResolver))> _
Public Class msoOLEMenuGroupContainerResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One IsEnumeration action, the same pattern used by every OLE menu group member.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim msoOLEMenuGroupContaineraction_noparam As msoOLEMenuGroupContainerResolver.action_noparam = New msoOLEMenuGroupContainerResolver.action_noparam(ResolverActionAttributes.IsEnumeration) 'tke_isEnumeration
        _actions.Add(msoOLEMenuGroupContaineraction_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Name keeps the mixed casing; Id below uses the lowercased form under
            ' "office.msoolemenugroup.".
            Return "msoOLEMenuGroupContainer"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the OLE menu group type, which MsoOLEMenuGroupResolver further down
            ' produces as its result.
            Return OfficeMsoOLEMenuGroupType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The container Id "office.msoolemenugroup" plus a dot and the lowercased member name.
            Return "office.msoolemenugroup.msoolemenugroupcontainer"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Same "constant" key as every other member resolver.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Passes the OLE menu group type as subject and IntegerType as result, matching the
            ' outer class's declarations.
            MyBase.New("noparam", attributes, OfficeMsoOLEMenuGroupType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts a parameterless access only.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Yields 2. Across the seven OLE menu group members the values run from -1 to 5 with
            ' no gaps: None -1, File 0, Edit 1, Container 2, Object 3, Window 4, Help 5.
            Dim actionResult As Result = IntegerType.Result(2)
            accessor.result = actionResult
            ' The flag follows the store, as in every action here.
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class


' This is the msoOLEMenuGroupEdit class.
'Edit items menu-group level

'*************************************************************************************************
'class msoOLEMenuGroupEditResolver
'*************************************************************************************************
<Export(GetType(IElementResolver))> _
Public Class msoOLEMenuGroupEditResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' A single IsEnumeration action, like the other OLE members.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim msoOLEMenuGroupEditaction_noparam As msoOLEMenuGroupEditResolver.action_noparam = New msoOLEMenuGroupEditResolver.action_noparam(ResolverActionAttributes.IsEnumeration) 'tke_isEnumeration
        _actions.Add(msoOLEMenuGroupEditaction_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' One of the seven OLE menu group member names in this file.
            Return "msoOLEMenuGroupEdit"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Shares the OLE menu group subject with its six sibling members.
            Return OfficeMsoOLEMenuGroupType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The lowercased member id under the OLE menu group prefix.
            Return "office.msoolemenugroup.msoolemenugroupedit"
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

        Public Sub New(attributes As ResolverActionAttributes)
            ' The base receives the OLE menu group subject id and the integer result id.
            MyBase.New("noparam", attributes, OfficeMsoOLEMenuGroupType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' True only for an access without parameters.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Yields 1, between File's 0 and Container's 2.
            Dim actionResult As Result = IntegerType.Result(1)
            accessor.result = actionResult
            accessor.resolved = True
            ' Returns the object stored in accessor.result.
            Return accessor.result

        End Function
    End Class
End Class


' This is the msoOLEMenuGroupFile class.
'File menu-group level

'*************************************************************************************************
'class msoOLEMenuGroupFileResolver
'*************************************************************************************************
<Export(GetType(IElementResolver))> _
Public Class msoOLEMenuGroupFileResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers one IsEnumeration action in _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim msoOLEMenuGroupFileaction_noparam As msoOLEMenuGroupFileResolver.action_noparam = New msoOLEMenuGroupFileResolver.action_noparam(ResolverActionAttributes.IsEnumeration) 'tke_isEnumeration
        _actions.Add(msoOLEMenuGroupFileaction_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The File member, whose value below is the zero point of the OLE sequence.
            Return "msoOLEMenuGroupFile"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Same OLE menu group subject as its siblings.
            Return OfficeMsoOLEMenuGroupType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The lowercased member id, following the same "office.msoolemenugroup." pattern.
            Return "office.msoolemenugroup.msoolemenugroupfile"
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

        Public Sub New(attributes As ResolverActionAttributes)
            ' Same constructor arguments as the other OLE member actions.
            MyBase.New("noparam", attributes, OfficeMsoOLEMenuGroupType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any access with parameters gets False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Yields 0. It is still wrapped in a Result and marked resolved, so this value is an
            ' ordinary result like the others.
            Dim actionResult As Result = IntegerType.Result(0)
            accessor.result = actionResult
            ' Marks the accessor resolved once its result holds the value.
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class


' This is the msoOLEMenuGroupHelp class.
'Help menu-group level

'*************************************************************************************************
'class msoOLEMenuGroupHelpResolver
'*************************************************************************************************
<Export(GetType(IElementResolver))> _
Public Class msoOLEMenuGroupHelpResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One IsEnumeration action, as for the other OLE members.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim msoOLEMenuGroupHelpaction_noparam As msoOLEMenuGroupHelpResolver.action_noparam = New msoOLEMenuGroupHelpResolver.action_noparam(ResolverActionAttributes.IsEnumeration) 'tke_isEnumeration
        _actions.Add(msoOLEMenuGroupHelpaction_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The Help member, which carries the highest OLE value in this file.
            Return "msoOLEMenuGroupHelp"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' OLE menu group subject, shared with the other six members.
            Return OfficeMsoOLEMenuGroupType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The lowercased member id under the OLE menu group prefix.
            Return "office.msoolemenugroup.msoolemenugrouphelp"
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

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject is the OLE menu group type and result is IntegerType, in that order.
            MyBase.New("noparam", attributes, OfficeMsoOLEMenuGroupType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Parameterless accesses only.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Yields 5, the top of the -1 to 5 OLE range.
            Dim actionResult As Result = IntegerType.Result(5)
            accessor.result = actionResult
            accessor.resolved = True
            ' Returns the value just stored on the accessor.
            Return accessor.result

        End Function
    End Class
End Class


' This is the msoOLEMenuGroupNone class.
'No menu group for active object.

'*************************************************************************************************
'class msoOLEMenuGroupNoneResolver
'*************************************************************************************************
<Export(GetType(IElementResolver))> _
Public Class msoOLEMenuGroupNoneResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers a single IsEnumeration action, as its siblings do.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim msoOLEMenuGroupNoneaction_noparam As msoOLEMenuGroupNoneResolver.action_noparam = New msoOLEMenuGroupNoneResolver.action_noparam(ResolverActionAttributes.IsEnumeration) 'tke_isEnumeration
        _actions.Add(msoOLEMenuGroupNoneaction_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The None member. Its value below is the only negative number produced in this file.
            Return "msoOLEMenuGroupNone"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Same OLE menu group subject as every OLE member.
            Return OfficeMsoOLEMenuGroupType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased member id, built like the other OLE ids.
            Return "office.msoolemenugroup.msoolemenugroupnone"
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

        Public Sub New(attributes As ResolverActionAttributes)
            ' Same base arguments as the other OLE member actions.
            MyBase.New("noparam", attributes, OfficeMsoOLEMenuGroupType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Refuses any access that supplies parameters.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Yields -1. It goes through IntegerType.Result like every other constant, so the
            ' negative value is carried as a normal integer result.
            Dim actionResult As Result = IntegerType.Result(-1)
            accessor.result = actionResult
            ' Raises the flag after the result is set.
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class


' This is the msoOLEMenuGroupObject class.
'Object menu-group level

'*************************************************************************************************
'class msoOLEMenuGroupObjectResolver
'*************************************************************************************************
<Export(GetType(IElementResolver))> _
Public Class msoOLEMenuGroupObjectResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One IsEnumeration action, matching the other OLE members.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim msoOLEMenuGroupObjectaction_noparam As msoOLEMenuGroupObjectResolver.action_noparam = New msoOLEMenuGroupObjectResolver.action_noparam(ResolverActionAttributes.IsEnumeration) 'tke_isEnumeration
        _actions.Add(msoOLEMenuGroupObjectaction_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The Object member, placed between Container (2) and Window (4) by value.
            Return "msoOLEMenuGroupObject"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Shares the OLE menu group subject with its siblings.
            Return OfficeMsoOLEMenuGroupType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Member id under "office.msoolemenugroup.", in lowercase.
            Return "office.msoolemenugroup.msoolemenugroupobject"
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

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject and result ids mirror the outer class's declarations.
            MyBase.New("noparam", attributes, OfficeMsoOLEMenuGroupType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a parameterless access.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Yields 3. The org-chart LeftHanging resolver below also yields 3, but its subject
            ' type differs, so the number alone does not say which constant produced it.
            Dim actionResult As Result = IntegerType.Result(3)
            accessor.result = actionResult
            accessor.resolved = True
            ' Returns the result now held by the accessor.
            Return accessor.result

        End Function
    End Class
End Class


' This is the msoOLEMenuGroup class.

'*************************************************************************************************
'class MsoOLEMenuGroupResolver
'*************************************************************************************************
<Export(GetType(IElementResolver))> _
Public Class MsoOLEMenuGroupResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Container resolver, registered with ResolverActionAttributes.None like the bullet-style
    ''' container rather than with IsEnumeration.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim MsoOLEMenuGroupaction_noparam As MsoOLEMenuGroupResolver.action_noparam = New MsoOLEMenuGroupResolver.action_noparam(ResolverActionAttributes.None) 'tke_none
        _actions.Add(MsoOLEMenuGroupaction_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The enumeration's own name, with a capital M, unlike its members' lowercase "mso"
            ' prefix.
            Return "MsoOLEMenuGroup"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Produces the OLE menu group type, which is the subject type every OLE member
            ' resolver in this file declares.
            Return OfficeMsoOLEMenuGroupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Starts from the general OfficeType.
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Every OLE member Id here begins with this string plus a dot, for example
            ' "office.msoolemenugroup.msoolemenugroupwindow".
            Return "office.msoolemenugroup"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Its own lowercased name serves as its image key, as with the bullet-style container.
            Return "msoolemenugroup"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject is OfficeType and the result is the OLE menu group type, the pairing the
            ' member actions take as input.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoOLEMenuGroupType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Like every action in this file, it needs an access with no parameters.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' An untyped new Result with no integer value; only the type id is set on the next
            ' line.
            Dim actionResult As Result = New Result()
            ' Tags the result with the OLE menu group type id, matching the subject the member
            ' resolvers declare.
            actionResult.TypeId = OfficeMsoOLEMenuGroupType.Id
            accessor.result = actionResult
            accessor.resolved = True
            ' Returns the typed Result stored on the accessor.
            Return accessor.result

        End Function
    End Class
End Class


' This is the msoOLEMenuGroupWindow class.
'Window menu-group level

'*************************************************************************************************
'class msoOLEMenuGroupWindowResolver
'*************************************************************************************************
<Export(GetType(IElementResolver))> _
Public Class msoOLEMenuGroupWindowResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One IsEnumeration action, as for the other OLE members.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim msoOLEMenuGroupWindowaction_noparam As msoOLEMenuGroupWindowResolver.action_noparam = New msoOLEMenuGroupWindowResolver.action_noparam(ResolverActionAttributes.IsEnumeration) 'tke_isEnumeration
        _actions.Add(msoOLEMenuGroupWindowaction_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The Window member; its value sits between Object (3) and Help (5).
            Return "msoOLEMenuGroupWindow"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Same OLE menu group subject as the rest of the group.
            Return OfficeMsoOLEMenuGroupType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased member id under the OLE menu group prefix.
            Return "office.msoolemenugroup.msoolemenugroupwindow"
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

        Public Sub New(attributes As ResolverActionAttributes)
            ' Base arguments: "noparam", the attributes, the OLE menu group subject id and the
            ' integer result id.
            MyBase.New("noparam", attributes, OfficeMsoOLEMenuGroupType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Parameterless accesses only.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Yields 4, completing the run that ends with Help at 5.
            Dim actionResult As Result = IntegerType.Result(4)
            accessor.result = actionResult
            accessor.resolved = True
            ' Returns the stored accessor result.
            Return accessor.result

        End Function
    End Class
End Class


' This is the msoOrgChartLayoutBothHanging class.
'Both items hanging

'*************************************************************************************************
'class msoOrgChartLayoutBothHangingResolver
'*************************************************************************************************
<Export(GetType(IElementResolver))> _
Public Class msoOrgChartLayoutBothHangingResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers one IsEnumeration action. The org-chart members follow the same shape as the
    ''' bullet and OLE members.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim msoOrgChartLayoutBothHangingaction_noparam As msoOrgChartLayoutBothHangingResolver.action_noparam = New msoOrgChartLayoutBothHangingResolver.action_noparam(ResolverActionAttributes.IsEnumeration) 'tke_isEnumeration
        _actions.Add(msoOrgChartLayoutBothHangingaction_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' An org-chart layout member; its subject type below differs from both earlier groups.
            Return "msoOrgChartLayoutBothHanging"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the org-chart layout type, distinct from the bullet-style and OLE
            ' menu group types used above.
            Return OfficeMsoOrgChartLayoutTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased member id under the "office.msoorgchartlayouttype." prefix.
            Return "office.msoorgchartlayouttype.msoorgchartlayoutbothhanging"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The shared "constant" image key.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Passes the org-chart layout subject id and the integer result id to the base
            ' constructor.
            MyBase.New("noparam", attributes, OfficeMsoOrgChartLayoutTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns True only when the accessor has no parameters.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Yields 2. The OLE Container resolver also yields 2, and the two are told apart by
            ' their subject type ids, not by value.
            Dim actionResult As Result = IntegerType.Result(2)
            accessor.result = actionResult
            ' Marks the accessor resolved after its result is filled.
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class


' This is the msoOrgChartLayoutLeftHanging class.
'Org Chart Layout Left hanging

'*************************************************************************************************
'class msoOrgChartLayoutLeftHangingResolver
'*************************************************************************************************
<Export(GetType(IElementResolver))> _
Public Class msoOrgChartLayoutLeftHangingResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' A single IsEnumeration action, like its org-chart sibling.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim msoOrgChartLayoutLeftHangingaction_noparam As msoOrgChartLayoutLeftHangingResolver.action_noparam = New msoOrgChartLayoutLeftHangingResolver.action_noparam(ResolverActionAttributes.IsEnumeration) 'tke_isEnumeration
        _actions.Add(msoOrgChartLayoutLeftHangingaction_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The left-hanging org-chart member; its value is one above BothHanging's.
            Return "msoOrgChartLayoutLeftHanging"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Shares the org-chart layout subject with BothHanging.
            Return OfficeMsoOrgChartLayoutTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased member id under the org-chart layout prefix.
            Return "office.msoorgchartlayouttype.msoorgchartlayoutlefthanging"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Uses the common "constant" image key.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Same base arguments as the BothHanging action: org-chart layout subject, integer
            ' result.
            MyBase.New("noparam", attributes, OfficeMsoOrgChartLayoutTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any access carrying parameters gets False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Yields 3, one above BothHanging's 2.
            Dim actionResult As Result = IntegerType.Result(3)
            accessor.result = actionResult
            accessor.resolved = True
            ' Returns the result object now stored on the accessor, the same object later readers
            ' find in accessor.result.
            Return accessor.result

        End Function
    End Class
End Class
