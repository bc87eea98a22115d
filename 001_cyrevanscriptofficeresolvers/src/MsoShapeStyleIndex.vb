Imports cyrevan.script.common
Imports System.ComponentModel.Composition
''' <summary>
''' Resolves the MsoShapeStyleIndex name on an Office subject to the shape-style index type that
''' the constants below belong to. MEF finds the class only through this Export of
''' IElementResolver, so without it scripts cannot use the name. MEF creates it with the
''' implicit public parameterless constructor; a constructor with parameters would need an
''' ImportingConstructor attribute.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MsoShapeStyleIndexResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Registers the one action this resolver offers, flagged ResolverActionAttributes.None. Every
    ''' constant resolver below passes ResolverActionAttributes.Constant at this point, so this flag
    ''' is what sets the type-producing name apart from the constants.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The name action_noparam binds to this class's own nested type. Each resolver in the file
        ' declares a nested class with that same name, and Visual Basic resolves the reference to
        ' the one inside the enclosing class.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        ' _actions is inherited from AbstractOfficeResolver. This method adds exactly one entry to
        ' it, and every other InitializeMetadata in the file does the same.
        _actions.Add(action_noparam)
    End Sub
    ''' <summary>
    ''' Name keeps its mixed casing. Id and ImageKeys below use the lowercased form
    ''' "msoshapestyleindex" of the same word.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoShapeStyleIndex"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' This result type id is also the SubjectTypeIds of every constant resolver in
            ' this file. Changing it here without changing them detaches the constants from
            ' this type.
            Return OfficeMsoShapeStyleIndexType.Id
        End Get
    End Property

    ''' <summary>
    ''' Returns the same OfficeType.Id that action_noparam passes to its base constructor as the
    ''' subject id. Editing one without the other leaves the resolver and its action describing
    ''' different subjects.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The id is "office." followed by the lowercased Name. Each constant resolver builds its
    ''' id by appending its own lowercased name to this one.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoshapestyleindex"
        End Get
    End Property

    ''' <summary>
    ''' TypeId only forwards to the shared Id. Code that holds the class and code that holds an
    ''' instance therefore read one and the same string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The image key is the lowercased Name. This differs from the constant resolvers, which all
    ''' share the key "constant".
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msoshapestyleindex"
        End Get
    End Property

    ''' <summary>
    ''' The action behind a bare MsoShapeStyleIndex reference. Its subject is the Office type,
    ''' whereas every constant's action takes the shape-style index type as its subject.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids given here must match the enclosing resolver's
            ' SubjectTypeIds and ResultTypeIds. The subject is the Office type and the result
            ' is the shape-style index type.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoShapeStyleIndexType.Id)
        End Sub

        ''' <summary>
        ''' Decides from the accessor alone. The resolver, scope and context arguments are not read.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only a bare reference with no arguments matches this action. A reference with
            ' arguments is not handled here.
            Return accessor.Has0Params
        End Function

        ''' <summary>
        ''' Like CanHandle, reads none of resolver, scope or context. Everything it produces is
        ''' written onto the accessor.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' The result carries only a type id and no value. Its type,
            ' OfficeMsoShapeStyleIndexType.Id, is exactly the subject type every constant
            ' resolver in this file declares, so this typed result is what the constants are
            ' resolved against.
            Dim result As New Result

            result.TypeId = OfficeMsoShapeStyleIndexType.Id
            ' The result is stored before resolved is set. By the time resolved reads True, the
            ' accessor already holds the typed result.
            accessor.result = result
            ' The object returned is the one stored on the accessor, so the caller and the
            ' accessor hold the same result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Script constant msoLineStylePreset1, exposed as an integer under the shape-style index type.
''' Each preset resolver below follows this form and differs only in name, id and code.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLineStylePreset1Resolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Flags the action as Constant, as every constant resolver here does. The index resolver
    ''' passes None instead.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub
    ''' <summary>
    ''' Script spelling of the constant. The Id below is this text lowercased and appended to the
    ''' parent id with a dot: "msoLineStylePreset1" becomes "msolinestylepreset1", giving
    ''' "office.msoshapestyleindex.msolinestylepreset1".
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLineStylePreset1"
        End Get
    End Property

    ''' <summary>
    ''' Integer result type, the same IntegerType.Id that the action constructor passes as its
    ''' result id. It also agrees with the IntegerType.Result value that Execute stores.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Must equal the index resolver's result type id, so this constant sits under the
            ' shape-style index type.
            Return OfficeMsoShapeStyleIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id is the parent type id, then ".", then the lowercased Name. Keeping that
            ' form for every constant keeps ids unique per name.
            Return "office.msoshapestyleindex.msolinestylepreset1"
        End Get
    End Property

    ''' <summary>
    ''' Echoes the shared Id, so instance and shared access agree.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Every constant resolver returns this same key. The image key therefore does not tell one
    ''' constant from another; only Name, Id and the code do.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Action for the bare msoLineStylePreset1 reference. It is registered with the Constant flag
    ''' by InitializeMetadata above.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids given here must match the enclosing resolver's
            ' SubjectTypeIds and ResultTypeIds. The subject is the shape-style index type and
            ' the result is integer.
            MyBase.New("noparam", attributes, OfficeMsoShapeStyleIndexType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only a bare reference with no arguments resolves to the constant.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Preset codes are 10000 plus the preset number, so preset 1 gives 10001 and
            ' preset 21 gives 10021. Adding a preset by the same rule keeps every code unique
            ' and in order.
            accessor.result = IntegerType.Result(10001)
            ' Resolved is set only after the integer result is in place, the same order the index
            ' action uses.
            accessor.resolved = True
            ' The returned object is the one now stored on the accessor.
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Script constant msoLineStylePreset2, with code 10002 (10000 + 2).
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLineStylePreset2Resolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Same registration as the other constants: one action carrying the Constant flag.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Name, Id and the literal in Execute are the three places that carry the number 2. A
            ' copy of this class for another preset must change all three together.
            Return "msoLineStylePreset2"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Places this constant under the shape-style index type, the type the
            ' MsoShapeStyleIndex action puts on its result.
            Return OfficeMsoShapeStyleIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased Name after the parent id and a dot: "msoLineStylePreset2" gives
            ' "msolinestylepreset2".
            Return "office.msoshapestyleindex.msolinestylepreset2"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result ids mirror SubjectTypeIds and ResultTypeIds of this class.
            MyBase.New("noparam", attributes, OfficeMsoShapeStyleIndexType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' The answer is accessor.Has0Params unchanged. No other condition is checked.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' The value is fixed at compile time. Nothing is read from the accessor or context to
            ' produce it.
            accessor.result = IntegerType.Result(10002)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Script constant msoLineStylePreset3, with code 10003 (10000 + 3).
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLineStylePreset3Resolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' One action with the Constant flag, the same pattern as every preset.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' The number 3 in this Name must match the 10003 stored by Execute and the suffix of
            ' the Id.
            Return "msoLineStylePreset3"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Same subject as every constant in the file, so all of them resolve against one
            ' parent type.
            Return OfficeMsoShapeStyleIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' "msoLineStylePreset3" lowercased is "msolinestylepreset3". That string, placed after
            ' "office.msoshapestyleindex.", gives this id.
            Return "office.msoshapestyleindex.msolinestylepreset3"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result id here is IntegerType.Id, which matches ResultTypeIds above.
            MyBase.New("noparam", attributes, OfficeMsoShapeStyleIndexType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only the accessor is consulted. Scope and context play no part in matching.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' A new integer result is built on each call; nothing is cached on the resolver or the
            ' action. The value follows the preset rule: 10000 plus 3 gives 10003.
            accessor.result = IntegerType.Result(10003)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Script constant msoLineStylePreset4, with code 10004 (10000 + 4).
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLineStylePreset4Resolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Registers the single Constant-flagged action for this preset.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Preset number 4. Its code in Execute is 10004, and its Id ends in
            ' "msolinestylepreset4".
            Return "msoLineStylePreset4"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Must equal the result type id of MsoShapeStyleIndexResolver, as for every constant
            ' here.
            Return OfficeMsoShapeStyleIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Parent id "office.msoshapestyleindex", then ".", then "msolinestylepreset4".
            Return "office.msoshapestyleindex.msolinestylepreset4"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoShapeStyleIndexType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Matching depends only on Has0Params, as for every action in this file.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 10004 is 1 above preset 3's 10003, since consecutive preset numbers differ by 1.
            accessor.result = IntegerType.Result(10004)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Script constant msoLineStylePreset5, with code 10005 (10000 + 5).
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLineStylePreset5Resolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Same single-action registration as the other presets.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' The digit 5 here pairs with 10005 in Execute.
            Return "msoLineStylePreset5"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Parent type for this constant, shared with all the others in the file.
            Return OfficeMsoShapeStyleIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased Name after the parent id: "msolinestylepreset5".
            Return "office.msoshapestyleindex.msolinestylepreset5"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject is the shape-style index type and result is integer, in the same order as
            ' ResultTypeIds and SubjectTypeIds are paired in every constant.
            MyBase.New("noparam", attributes, OfficeMsoShapeStyleIndexType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' True only when Has0Params is True for the accessor.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 10000 + 5 = 10005.
            accessor.result = IntegerType.Result(10005)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Script constant msoLineStylePreset6, with code 10006 (10000 + 6).
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLineStylePreset6Resolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' One action with the Constant flag.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Preset 6. Name, Id and the code 10006 carry the same number.
            Return "msoLineStylePreset6"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Ties this constant to the shape-style index type.
            Return OfficeMsoShapeStyleIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' "msoLineStylePreset6" lowercased and appended after a dot gives this id.
            Return "office.msoshapestyleindex.msolinestylepreset6"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action name "noparam" repeats in every resolver. Within one resolver it is
            ' unique, because each resolver adds only this one action.
            MyBase.New("noparam", attributes, OfficeMsoShapeStyleIndexType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Same matching rule as the other actions: the accessor's Has0Params decides.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 10006 sits between 10005 and 10007, keeping the codes in preset order.
            accessor.result = IntegerType.Result(10006)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Script constant msoLineStylePreset7, with code 10007 (10000 + 7).
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLineStylePreset7Resolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Single Constant-flagged action, as in the other presets.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Number 7 here must agree with 10007 below and with the Id suffix.
            Return "msoLineStylePreset7"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Same parent type as all constants here.
            Return OfficeMsoShapeStyleIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The parent id, a dot, then "msolinestylepreset7".
            Return "office.msoshapestyleindex.msolinestylepreset7"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The ids passed here are the same pair that every preset action passes.
            MyBase.New("noparam", attributes, OfficeMsoShapeStyleIndexType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Has0Params alone decides whether this action applies.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 10000 + 7 = 10007.
            accessor.result = IntegerType.Result(10007)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Script constant msoLineStylePreset8, with code 10008 (10000 + 8).
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLineStylePreset8Resolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' One action, flagged Constant.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Preset 8, whose code is 10008.
            Return "msoLineStylePreset8"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Subject type shared by all constants in this file.
            Return OfficeMsoShapeStyleIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' "msoLineStylePreset8" lowercased gives the last segment of this id.
            Return "office.msoshapestyleindex.msolinestylepreset8"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject is the index type and result is integer, consistent with the properties
            ' above.
            MyBase.New("noparam", attributes, OfficeMsoShapeStyleIndexType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Returns the accessor's Has0Params as is.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 10000 + 8 = 10008.
            accessor.result = IntegerType.Result(10008)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Script constant msoLineStylePreset9, with code 10009 (10000 + 9).
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLineStylePreset9Resolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' One Constant-flagged action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Preset 9, paired with code 10009.
            Return "msoLineStylePreset9"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Parent type, as for every constant.
            Return OfficeMsoShapeStyleIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Last segment "msolinestylepreset9" is the lowercased Name.
            Return "office.msoshapestyleindex.msolinestylepreset9"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same id pair as the other presets.
            MyBase.New("noparam", attributes, OfficeMsoShapeStyleIndexType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Matching depends only on Has0Params.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 10000 + 9 = 10009, the highest code among presets 1 to 9.
            accessor.result = IntegerType.Result(10009)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Script constant msoLineStylePreset17, with code 10017 (10000 + 17).
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLineStylePreset17Resolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' One Constant-flagged action, same as the single-digit presets.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Preset 17. The two-digit number keeps the same rule, and 17 appears in Name, Id and
            ' code alike.
            Return "msoLineStylePreset17"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Same parent type as the single-digit presets.
            Return OfficeMsoShapeStyleIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Two-digit names follow the same lowercasing: "msoLineStylePreset17" gives
            ' "msolinestylepreset17".
            Return "office.msoshapestyleindex.msolinestylepreset17"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result ids are unchanged from the single-digit presets.
            MyBase.New("noparam", attributes, OfficeMsoShapeStyleIndexType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Has0Params alone decides.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' After 10009 for preset 9, the next code in this file is 10017, from 10000 plus 17
            ' under the same rule.
            accessor.result = IntegerType.Result(10017)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Script constant msoLineStylePreset18, with code 10018 (10000 + 18).
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLineStylePreset18Resolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' One Constant-flagged action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Preset 18, code 10018.
            Return "msoLineStylePreset18"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Parent type shared by all constants.
            Return OfficeMsoShapeStyleIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased Name "msolinestylepreset18" after the parent id.
            Return "office.msoshapestyleindex.msolinestylepreset18"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same id pair as the other presets.
            MyBase.New("noparam", attributes, OfficeMsoShapeStyleIndexType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Returns Has0Params directly.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 10000 + 18 = 10018.
            accessor.result = IntegerType.Result(10018)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Script constant msoLineStylePreset19, with code 10019 (10000 + 19).
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLineStylePreset19Resolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' One Constant-flagged action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Preset 19, code 10019.
            Return "msoLineStylePreset19"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Same parent type.
            Return OfficeMsoShapeStyleIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' "msolinestylepreset19" is the lowercased Name.
            Return "office.msoshapestyleindex.msolinestylepreset19"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject is the index type and result is integer, as in every preset.
            MyBase.New("noparam", attributes, OfficeMsoShapeStyleIndexType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Has0Params decides alone.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 10000 + 19 = 10019.
            accessor.result = IntegerType.Result(10019)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Script constant msoLineStylePreset20, with code 10020 (10000 + 20).
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLineStylePreset20Resolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' One Constant-flagged action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Preset 20, code 10020.
            Return "msoLineStylePreset20"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Same parent type.
            Return OfficeMsoShapeStyleIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Last segment "msolinestylepreset20".
            Return "office.msoshapestyleindex.msolinestylepreset20"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same id pair as every constant action.
            MyBase.New("noparam", attributes, OfficeMsoShapeStyleIndexType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Returns Has0Params as is.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 10000 + 20 = 10020.
            accessor.result = IntegerType.Result(10020)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Script constant msoLineStylePreset21, with code 10021 (10000 + 21). This is the highest
''' preset code in this file.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLineStylePreset21Resolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' One Constant-flagged action, the last preset registration in the file.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Preset 21. Its code 10021 and the Id suffix "msolinestylepreset21" carry the same
            ' number.
            Return "msoLineStylePreset21"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Same parent type as the other presets.
            Return OfficeMsoShapeStyleIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased Name after the parent id and a dot.
            Return "office.msoshapestyleindex.msolinestylepreset21"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The same subject and result ids as every other constant action.
            MyBase.New("noparam", attributes, OfficeMsoShapeStyleIndexType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Has0Params alone decides.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 10000 + 21 = 10021, the largest value stored by any Execute here.
            accessor.result = IntegerType.Result(10021)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Script constant msoShapeStyleMixed, exposed as an integer under the shape-style index type.
''' It is the only constant here that is not a line-style preset, and the only one with a
''' negative code.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoShapeStyleMixedResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Registered with the Constant flag like the presets, even though it is not a preset.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' This Name does not follow the msoLineStylePresetN form, so its code does not come
            ' from the 10000-plus-number rule.
            Return "msoShapeStyleMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Still an integer result, so scripts receive it the same way as the preset codes.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Sits under the same shape-style index type as the presets.
            Return OfficeMsoShapeStyleIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Uses the same parent-plus-lowercased-name form as the presets, even though this
            ' constant is not a preset.
            Return "office.msoshapestyleindex.msoshapestylemixed"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Uses the same id pair as the presets, so the action differs from theirs only in the
            ' value Execute stores.
            MyBase.New("noparam", attributes, OfficeMsoShapeStyleIndexType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Same matching rule: only the accessor's Has0Params is consulted.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' -2 lies outside the 10001 to 10021 range the presets use, so the mixed value can
            ' never collide with a preset code.
            accessor.result = IntegerType.Result(-2)
            ' Resolved is set after the result, in the same order as every other Execute here.
            accessor.resolved = True
            ' Returns the integer result now held by the accessor.
            Return accessor.result
        End Function
    End Class

End Class
