Imports cyrevan.script.common

''' <summary>
''' Exported through MEF as IElementResolver; without the Export attribute the composition
''' container never discovers this entry. It resolves the parameterless name msoNotThemeColor to
''' the integer 0.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoNotThemeColorResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Every resolver in this file nests its own class named action_noparam. Because each one sits
    ''' inside a different resolver, the sixteen same-named classes do not clash, and this one is
    ''' msoNotThemeColorResolver.action_noparam.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' The attributes argument comes from InitializeMetadata below, which passes
        ''' ReturnsNewData. "noparam" is the action name handed to the base class, and it is the
        ''' same string in every entry.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject is the enumeration type and result is IntegerType, matching
            ' SubjectTypeIds and ResultTypeIds of the enclosing class. Every member entry in
            ' this file uses the same pair.
            MyBase.New("noparam", attributes, OfficeMsoThemeColorIndexType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' The resolver, scope and context arguments are never read. The whole decision rests on
        ''' accessor.Has0Params.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a bare name is accepted. A use with any argument is not handled by this
            ' action, and no other action is registered for this entry.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Execute does not repeat the Has0Params test, so the parameter rule lives only in
        ''' CanHandle. Like CanHandle, it uses nothing but the accessor, and the class holds no
        ''' fields, so repeated calls give the same value.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The integers in this file follow the Office MsoThemeColorIndex numbering, where
            ' 0 means "not a theme color". They are compared with values Office reports, so do
            ' not renumber them.
            Dim r = IntegerType.Result(0)
            ' result is stored and resolved is raised before returning, so a caller reading
            ' the accessor sees the same value as the return.
            accessor.result = r
            ' The flag is set only after accessor.result holds the new value, so within this
            ' method resolved is never raised over an unset result.
            accessor.resolved = True
            ' Returning accessor.result rather than r ties the return to what the accessor now
            ' holds.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' InitializeMetadata is the only member of this class that adds to the inherited _actions
    ''' collection.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Exactly one action is registered, so CanHandle above alone decides whether this name
        ' applies.
        Dim action = New action_noparam(ResolverActionAttributes.ReturnsNewData)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Name is the mixed-case form of the last Id segment. Lowercasing "msoNotThemeColor" gives
    ''' "msonotthemecolor", the part of Id after "office.msothemecolorindex.".
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoNotThemeColor"
        End Get
    End Property

    ''' <summary>
    ''' Despite the plural property name, this returns a single id: the same IntegerType.Id that the
    ''' action passes as its result type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the enumeration type that MsoThemeColorIndexResolver yields as its result.
    ''' This ties the constant to that parent entry.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorIndexType.Id
        End Get
    End Property

    ''' <summary>
    ''' The Id is a literal and is not assembled from the parent Id and Name at run time, so
    ''' renaming Name leaves it unchanged. Edit both together.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            ' The parent Id plus the lowercased Name. Each member Id differs only in this last
            ' segment.
            Return "office.msothemecolorindex.msonotthemecolor"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Returns the shared Id, so the same string is reachable with or without an
            ' instance.
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Although the property name is plural, it returns one key here. "constant" is shared by all
    ''' fifteen value entries in this file.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Resolves the parameterless name msoThemeColorAccent1 to 5. The six accent entries run 5
''' through 10 in order.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoThemeColorAccent1Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Apart from Name, Id and the integer in Execute, this class matches the msoNotThemeColor
    ''' entry member for member. A new constant is added by copying one such class, keeping its
    ''' Export attribute, and changing those three.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same subject and result ids as every member entry; they must match
            ' SubjectTypeIds and ResultTypeIds of this class.
            MyBase.New("noparam", attributes, OfficeMsoThemeColorIndexType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns True exactly when the accessor has zero parameters, the same test every entry in
        ''' this file applies.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a bare name is accepted; any argument leaves this entry unresolved.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Accent values follow AccentN = 4 + N, so Accent1 gives 4 + 1 = 5.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Accent1 is 5. Accent6 is 10, five steps on.
            Dim r = IntegerType.Result(5)
            ' Stored on the accessor and marked resolved before returning, as in every entry
            ' here.
            accessor.result = r
            accessor.resolved = True
            ' The caller gets back the object that was just stored on the accessor.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' ReturnsNewData goes to the action's constructor, which forwards it to the base class
    ''' unchanged.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.ReturnsNewData)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Lowercasing "msoThemeColorAccent1" gives "msothemecoloraccent1", the last segment of Id
    ''' below.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeColorAccent1"
        End Get
    End Property

    ''' <summary>
    ''' Equal to the result id that the action passes to its base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Equal to the action's subject id and to the ResultTypeIds of MsoThemeColorIndexResolver.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The parent Id plus the lowercased Name.
            Return "office.msothemecolorindex.msothemecoloraccent1"
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the shared Id, so the instance value and the shared value cannot drift apart.
    ''' </summary>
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
End Class

''' <summary>
''' Resolves the parameterless name msoThemeColorAccent2 to 6.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoThemeColorAccent2Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Same shape as the Accent1 entry. Only Name, Id and the returned integer differ.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject OfficeMsoThemeColorIndexType.Id and result IntegerType.Id, the same pair
            ' that SubjectTypeIds and ResultTypeIds return below.
            MyBase.New("noparam", attributes, OfficeMsoThemeColorIndexType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Any use with arguments gets False here and so receives no value from this entry.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' By AccentN = 4 + N, Accent2 gives 4 + 2 = 6. Nothing is computed at run time; the
        ''' literal is the whole answer.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Accent2 is one above Accent1's 5.
            Dim r = IntegerType.Result(6)
            accessor.result = r
            accessor.resolved = True
            ' Returns the object just stored, which carries the value 6.
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.ReturnsNewData)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' This Name and the Id suffix "msothemecoloraccent2" differ only in letter case.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeColorAccent2"
        End Get
    End Property

    ''' <summary>
    ''' Matches the result id given to this entry's action.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Matches the subject id given to this entry's action.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorIndexType.Id
        End Get
    End Property

    ''' <summary>
    ''' The parent prefix "office.msothemecolorindex", then a dot, then the lowercased Name.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msothemecolorindex.msothemecoloraccent2"
        End Get
    End Property

    ''' <summary>
    ''' Instance view of the shared Id.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The same "constant" image key as the other value entries.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Resolves the parameterless name msoThemeColorAccent3 to 7.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoThemeColorAccent3Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The Accent3 action. Its Execute differs from the other accent actions only in the literal
    ''' passed to IntegerType.Result.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' These two ids must stay equal to this class's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoThemeColorIndexType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Has0Params is the only condition; scope and context play no part.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Execute writes 7 whatever the accessor holds, so the arity test in CanHandle is the only
        ''' gate on this value.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Accent3 is 5 + 2.
            Dim r = IntegerType.Result(7)
            accessor.result = r
            accessor.resolved = True
            ' The returned object is the one holding 7 that was just placed on the accessor.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' One action, built with ReturnsNewData, as in every constant entry.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.ReturnsNewData)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Lowercased, this Name gives "msothemecoloraccent3", the last segment of Id.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeColorAccent3"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorIndexType.Id
        End Get
    End Property

    ''' <summary>
    ''' The literal Id; keep it in step with Name if either changes.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msothemecolorindex.msothemecoloraccent3"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so both views agree.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The image key shared by every constant entry.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Resolves the parameterless name msoThemeColorAccent4 to 8.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoThemeColorAccent4Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The Accent4 action, with the same shape as the other accent actions.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoThemeColorIndexType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns True for a bare name and False otherwise.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' The literal 8 is the whole result; the class keeps no state between calls.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Accent4 is 5 + 3.
            Dim r = IntegerType.Result(8)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' This is the only place the class adds to _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.ReturnsNewData)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Lowercased, "msoThemeColorAccent4" gives the Id suffix "msothemecoloraccent4".
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeColorAccent4"
        End Get
    End Property

    ''' <summary>
    ''' A single result id, the integer type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' A single subject id, the enumeration type produced by the parent entry.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorIndexType.Id
        End Get
    End Property

    ''' <summary>
    ''' The literal Id; keep it in step with Name.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msothemecolorindex.msothemecoloraccent4"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id.
    ''' </summary>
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
End Class

''' <summary>
''' Resolves the parameterless name msoThemeColorAccent5 to 9.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoThemeColorAccent5Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The Accent5 action, which differs from the Accent4 one only in the integer it writes.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoThemeColorIndexType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Bare name only; a use with arguments is not claimed here.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Only the accessor is touched: it receives the value 9 and is marked resolved. The other
        ''' three arguments go unused.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Accent5 is 5 + 4.
            Dim r = IntegerType.Result(9)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Registers one action with ReturnsNewData.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.ReturnsNewData)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Lowercased, this Name gives "msothemecoloraccent5", the Id suffix.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeColorAccent5"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorIndexType.Id
        End Get
    End Property

    ''' <summary>
    ''' Parent prefix plus the lowercased Name.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msothemecolorindex.msothemecoloraccent5"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id.
    ''' </summary>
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
End Class

''' <summary>
''' Resolves the parameterless name msoThemeColorAccent6 to 10, the last of the accent run.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoThemeColorAccent6Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The Accent6 action, the last of the accent run.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoThemeColorIndexType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' True only when the accessor carries no parameters.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' By AccentN = 4 + N, Accent6 gives 4 + 6 = 10, the top of the 5 to 10 accent range.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Accent6 is 5 + 5; the hyperlink values 11 and 12 follow directly.
            Dim r = IntegerType.Result(10)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' One action, registered with ReturnsNewData.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.ReturnsNewData)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' "msoThemeColorAccent6" lowercased is the Id suffix "msothemecoloraccent6".
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeColorAccent6"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorIndexType.Id
        End Get
    End Property

    ''' <summary>
    ''' The literal Id, which must change along with Name.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msothemecolorindex.msothemecoloraccent6"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id.
    ''' </summary>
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
End Class

''' <summary>
''' Resolves the parameterless name msoThemeColorBackground1 to 14. The background values are
''' not consecutive: Background1 is 14 and Background2 is 16.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoThemeColorBackground1Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Same shape as the other constant actions; only the integer in Execute is specific to
    ''' Background1.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same subject and result ids as the other members; keep them equal to this
            ' class's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoThemeColorIndexType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Bare name only; resolver, scope and context are unused.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Background values follow BackgroundN = 12 + 2N, so Background1 gives 12 + 2 × 1 = 14.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 14, not 13; do not close the gap to Background2.
            Dim r = IntegerType.Result(14)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' One action with ReturnsNewData.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.ReturnsNewData)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Lowercased, this matches the Id suffix "msothemecolorbackground1".
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeColorBackground1"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The parent Id plus the lowercased Name, as for every member.
            Return "office.msothemecolorindex.msothemecolorbackground1"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The "constant" key, as for every value entry.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Resolves the parameterless name msoThemeColorBackground2 to 16.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoThemeColorBackground2Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The Background2 action, with the same shape as Background1's.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoThemeColorIndexType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only the bare name.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' By BackgroundN = 12 + 2N, Background2 gives 12 + 2 × 2 = 16, the largest value in this
        ''' file.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 16, two above Background1's 14.
            Dim r = IntegerType.Result(16)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' One action, registered with ReturnsNewData.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.ReturnsNewData)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Lowercased, this gives "msothemecolorbackground2", the Id suffix.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeColorBackground2"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorIndexType.Id
        End Get
    End Property

    ''' <summary>
    ''' The literal Id; keep it in step with Name.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msothemecolorindex.msothemecolorbackground2"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id.
    ''' </summary>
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
End Class

''' <summary>
''' Resolves the parameterless name msoThemeColorDark1 to 1. Dark and light values alternate:
''' Dark1 1, Light1 2, Dark2 3, Light2 4.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoThemeColorDark1Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The Dark1 action, with the same shape as the other constant actions.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoThemeColorIndexType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Bare name only.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Dark values follow DarkN = 2N − 1, so Dark1 gives 2 × 1 − 1 = 1.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Dark1 is the first value after msoNotThemeColor's 0.
            Dim r = IntegerType.Result(1)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' One action, registered with ReturnsNewData.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.ReturnsNewData)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Lowercased, this gives "msothemecolordark1", the Id suffix.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeColorDark1"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorIndexType.Id
        End Get
    End Property

    ''' <summary>
    ''' Parent prefix plus the lowercased Name.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msothemecolorindex.msothemecolordark1"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id.
    ''' </summary>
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
End Class

''' <summary>
''' Resolves the parameterless name msoThemeColorDark2 to 3.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoThemeColorDark2Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The Dark2 action, which differs from the Dark1 one only in its integer.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoThemeColorIndexType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Bare name only; any argument makes this False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' By DarkN = 2N − 1, Dark2 gives 2 × 2 − 1 = 3.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 3, between Light1's 2 and Light2's 4, not next to Dark1.
            Dim r = IntegerType.Result(3)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' One action, registered with ReturnsNewData.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.ReturnsNewData)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Lowercased, this gives "msothemecolordark2".
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeColorDark2"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorIndexType.Id
        End Get
    End Property

    ''' <summary>
    ''' The literal Id, tied by hand to Name.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msothemecolorindex.msothemecolordark2"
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
End Class

''' <summary>
''' Resolves the parameterless name msoThemeColorFollowedHyperlink to 12.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoThemeColorFollowedHyperlinkResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The FollowedHyperlink action. This class comes before the Hyperlink one because the classes
    ''' are ordered alphabetically by name, ignoring case, rather than by value.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoThemeColorIndexType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only the bare name.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Equivalently, Accent6's 10 plus 2. The two hyperlink values occupy 11 and 12, between
        ''' the accents and the backgrounds.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 12, one above Hyperlink's 11.
            Dim r = IntegerType.Result(12)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' One action, registered with ReturnsNewData.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.ReturnsNewData)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Lowercased, this gives "msothemecolorfollowedhyperlink", the Id suffix.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeColorFollowedHyperlink"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorIndexType.Id
        End Get
    End Property

    ''' <summary>
    ''' The literal Id; keep it in step with Name.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msothemecolorindex.msothemecolorfollowedhyperlink"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id.
    ''' </summary>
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
End Class

''' <summary>
''' Resolves the parameterless name msoThemeColorHyperlink to 11.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoThemeColorHyperlinkResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The Hyperlink action, with the same shape as the other constant actions.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoThemeColorIndexType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Bare name only.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Across all entries here, the values produced are 0 through 12, 14 and 16; 13 and 15 are
        ''' not produced by any entry.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 11, directly after Accent6's 10.
            Dim r = IntegerType.Result(11)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' One action, registered with ReturnsNewData.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.ReturnsNewData)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Lowercased, this gives "msothemecolorhyperlink".
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeColorHyperlink"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorIndexType.Id
        End Get
    End Property

    ''' <summary>
    ''' Parent prefix plus the lowercased Name.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msothemecolorindex.msothemecolorhyperlink"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id.
    ''' </summary>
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
End Class

''' <summary>
''' Parent entry for the enumeration. Its subject is OfficeType and its result type is
''' OfficeMsoThemeColorIndexType, which is the subject type of every constant entry in this
''' file, so a script reaches a constant by resolving MsoThemeColorIndex first and then one of
''' its member names.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class MsoThemeColorIndexResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' This action differs from the constant actions in three ways: its ids run from OfficeType to
    ''' the enumeration type, its result is a bare Result rather than an integer, and it is
    ''' registered with no attributes.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result ids are the reverse direction of the member actions:
            ' OfficeType in, enumeration type out. They repeat SubjectTypeIds and
            ' ResultTypeIds of this class, so keep both in step.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoThemeColorIndexType.Id)
        End Sub

        ''' <summary>
        ''' As with the constants, the enumeration name is matched only when it has no arguments.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Unlike every constant entry, this does not call IntegerType.Result. It builds a Result
        ''' directly and sets only its TypeId.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The result carries only a type id and no value. It stands for the enumeration
            ' itself, so the member entries, whose subject is OfficeMsoThemeColorIndexType,
            ' can be resolved against it.
            Dim r = New Result()
            ' This id equals the subject type id declared by every member entry below.
            ' Changing one without the other separates the constants from their parent.
            r.TypeId = OfficeMsoThemeColorIndexType.Id
            accessor.result = r
            accessor.resolved = True
            ' Returns the type-only Result, not a number.
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Unlike the member entries, which pass ReturnsNewData, this action is registered with
        ' no attributes.
        Dim action = New action_noparam(ResolverActionAttributes.None)
        ' With one action registered, the bare-name test alone decides.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Capitalized like the Office enumeration type name, while member names keep the
            ' lowercase "mso" prefix of the Office constants.
            Return "MsoThemeColorIndex"
        End Get
    End Property

    ''' <summary>
    ''' Equal to the TypeId set on the Result in Execute, so the declared type and the produced type
    ''' agree.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoThemeColorIndexType.Id
        End Get
    End Property

    ''' <summary>
    ''' OfficeType.Id, matching the subject id passed to the action's base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefix of every member Id in this file. For example, "office.msothemecolorindex"
            ' plus ".msothemecoloraccent1" gives the Accent1 entry's Id.
            Return "office.msothemecolorindex"
        End Get
    End Property

    ''' <summary>
    ''' Instance view of the shared Id "office.msothemecolorindex".
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Uses its own image key, while every member entry uses "constant".
            Return "msothemecolorindex"
        End Get
    End Property
End Class

''' <summary>
''' Resolves the parameterless name msoThemeColorLight1 to 2.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoThemeColorLight1Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The Light1 action, with the same shape as the other constant actions.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoThemeColorIndexType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Bare name only; the other three arguments are unused.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Light values follow LightN = 2N, so Light1 gives 2 × 1 = 2.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 2, between Dark1's 1 and Dark2's 3.
            Dim r = IntegerType.Result(2)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' One action, registered with ReturnsNewData.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.ReturnsNewData)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Lowercased, this gives "msothemecolorlight1", the Id suffix.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeColorLight1"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorIndexType.Id
        End Get
    End Property

    ''' <summary>
    ''' The literal Id; keep it in step with Name.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msothemecolorindex.msothemecolorlight1"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id.
    ''' </summary>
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
End Class

''' <summary>
''' Resolves the parameterless name msoThemeColorLight2 to 4.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoThemeColorLight2Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The Light2 action, which differs from the Light1 one only in its integer.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoThemeColorIndexType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' True only when the accessor carries no parameters.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' By LightN = 2N, Light2 gives 2 × 2 = 4.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 4, the last of the alternating dark and light values; Accent1 follows at 5.
            Dim r = IntegerType.Result(4)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' One action, registered with ReturnsNewData.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.ReturnsNewData)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Lowercased, this gives "msothemecolorlight2", the last segment of Id.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoThemeColorLight2"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoThemeColorIndexType.Id
        End Get
    End Property

    ''' <summary>
    ''' Parent prefix plus the lowercased Name.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msothemecolorindex.msothemecolorlight2"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The same "constant" key as every value entry.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
