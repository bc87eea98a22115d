' Exposes the background fill style constants to the script engine: one type-level resolver,
' MsoBackgroundStyleIndex, and one resolver per named value. The type-level resolver takes an
' Office subject and returns a value tagged with the background style type id, and every constant
' takes that id as its subject and returns a fixed integer. Each class is exported to MEF as
' IElementResolver, registers one parameterless action in InitializeMetadata, and answers in
' Execute by writing its result onto the accessor. The constants here yield -2, 0, 1 to 3 and 10
' to 12.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

'''Represents a type of background fill style.
'''
'''MsoBackgroundStyleIndex
<Export(GetType(IElementResolver))> _
Public Class MsoBackgroundStyleIndexResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Registers its single action with None, unlike the constants below, which all use Terminal.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Mixed-case script name; the Id below is its lowercase form, prefixed only with
            ' "office.".
            Return "MsoBackgroundStyleIndex"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Result type is the background style type id, the same id every constant in this file
            ' uses as its subject.
            Return OfficeMsoBackgroundStyleIndexType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject is the general Office type, so this resolver applies one level above the
            ' constants.
            Return OfficeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' Constant ids extend this string with a dot and their lowercase names, for example
            ' office.msobackgroundstyleindex.msobackgroundstylepreset10.
            Return "office.msobackgroundstyleindex"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Image key is the type's own lowercase name, while all constants share "constant".
            Return "msobackgroundstyleindex"
        End Get
    End Property
    ' action "MsoBackgroundStyleIndex"
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Office type in, background style type out; these two ids must match SubjectTypeIds
            ' and ResultTypeIds above.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoBackgroundStyleIndexType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a bare, parameterless access is accepted; any arguments make CanHandle return
            ' False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A new Result with only TypeId set: the value it yields is typed as the background
            ' style, the type the constants take as subject, with no number attached.
            Dim result0 = New Result()
            result0.TypeId = OfficeMsoBackgroundStyleIndexType.Id
            accessor.result = result0
            ' Marking the accessor resolved together with storing the result lets a caller read
            ' both from the accessor, not just from the return value.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class ' BackgroundStyleIndexResolver 

'''Mixed background styles.
'''
'''msoBackgroundStyleMixed
<Export(GetType(IElementResolver))> _
Public Class msoBackgroundStyleMixedResolver
    Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        ' Terminal, as for every constant in this file.
        Dim action0 = New action_noparam(ResolverActionAttributes.Terminal)
        _actions.Add(action0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBackgroundStyleMixed"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Every constant here returns an integer, which must match the result id given to the
            ' action's base constructor.
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject is the background style type, which is what MsoBackgroundStyleIndex returns,
            ' so this constant applies to values of that type.
            Return OfficeMsoBackgroundStyleIndexType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msobackgroundstyleindex.msobackgroundstylemixed"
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
    ' action "msoBackgroundStyleMixed"
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Argument order for the base is action name, attributes, subject type id, then result
            ' type id; swapping the two ids would disagree with the outer properties.
            MyBase.New("noparam", attributes, OfficeMsoBackgroundStyleIndexType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero parameters required; an access with arguments is refused.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Negative values pass through unchanged; msoAutoSizeMixed also yields -2, so the
            ' subject type, not the value, tells them apart.
            Dim result0 = IntegerType.Result(-2)
            accessor.result = result0
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class ' MixedResolver

'''The background style isn't defined by a preset fill style.
'''
'''msoBackgroundStyleNotAPreset
<Export(GetType(IElementResolver))> _
Public Class msoBackgroundStyleNotAPresetResolver
    Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_noparam(ResolverActionAttributes.Terminal)
        _actions.Add(action0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBackgroundStyleNotAPreset"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBackgroundStyleIndexType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' Each constant id is the type id plus a dot and the lowercased Name.
            Return "office.msobackgroundstyleindex.msobackgroundstylenotapreset"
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
    ' action "msoBackgroundStyleNotAPreset"
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBackgroundStyleIndexType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Same zero-argument rule as the other actions; the constant cannot be parameterised.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Zero is a real value here, not an unset default; msoAutoSizeNone also yields 0 under
            ' a different subject type.
            Dim result0 = IntegerType.Result(0)
            accessor.result = result0
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class ' NotAPresetResolver

'''Preset background fill style 10.
'''
'''msoBackgroundStylePreset10
<Export(GetType(IElementResolver))> _
Public Class msoBackgroundStylePreset10Resolver
    Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_noparam(ResolverActionAttributes.Terminal)
        _actions.Add(action0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBackgroundStylePreset10"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBackgroundStyleIndexType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' The digits in the name are kept in the id, so preset10 and preset1 have distinct ids
            ' despite the shared start.
            Return "office.msobackgroundstyleindex.msobackgroundstylepreset10"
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
    ' action "msoBackgroundStylePreset10"
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBackgroundStyleIndexType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Each value is hard-coded in its own Execute, so the declaration order here (10, 11,
            ' 12 before 1, 2, 3) does not change any result.
            Dim result0 = IntegerType.Result(10)
            accessor.result = result0
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class ' Preset10Resolver

'''Preset background fill style 11.
'''
'''msoBackgroundStylePreset11
<Export(GetType(IElementResolver))> _
Public Class msoBackgroundStylePreset11Resolver
    Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_noparam(ResolverActionAttributes.Terminal)
        ' One Terminal action, same as the other preset resolvers.
        _actions.Add(action0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBackgroundStylePreset11"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBackgroundStyleIndexType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msobackgroundstyleindex.msobackgroundstylepreset11"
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
    ' action "msoBackgroundStylePreset11"
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBackgroundStyleIndexType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 11, with no input read from the accessor, scope or context.
            Dim result0 = IntegerType.Result(11)
            accessor.result = result0
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class ' Preset11Resolver

'''Preset background fill style 12.
'''
'''msoBackgroundStylePreset12
<Export(GetType(IElementResolver))> _
Public Class msoBackgroundStylePreset12Resolver
    Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_noparam(ResolverActionAttributes.Terminal)
        ' Like the other constants, exactly one action is registered, so the class has no handler
        ' for an access with arguments.
        _actions.Add(action0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBackgroundStylePreset12"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBackgroundStyleIndexType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msobackgroundstyleindex.msobackgroundstylepreset12"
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
    ' action "msoBackgroundStylePreset12"
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBackgroundStyleIndexType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 12, the highest value in this file; values 4 to 9 have no resolver here.
            Dim result0 = IntegerType.Result(12)
            accessor.result = result0
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class ' Preset12Resolver

'''Preset background fill style 1.
'''
'''msoBackgroundStylePreset1
<Export(GetType(IElementResolver))> _
Public Class msoBackgroundStylePreset1Resolver
    Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_noparam(ResolverActionAttributes.Terminal)
        _actions.Add(action0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBackgroundStylePreset1"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBackgroundStyleIndexType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msobackgroundstyleindex.msobackgroundstylepreset1"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' TypeId mirrors the shared Id, so both views of this resolver's identity stay the
            ' same string.
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
    ' action "msoBackgroundStylePreset1"
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBackgroundStyleIndexType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 1, the same number as msoAutoSizeShapeToFitText; only the subject type
            ' distinguishes them.
            Dim result0 = IntegerType.Result(1)
            accessor.result = result0
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class ' Preset1Resolver

'''Preset background fill style 2.
'''
'''msoBackgroundStylePreset2
<Export(GetType(IElementResolver))> _
Public Class msoBackgroundStylePreset2Resolver
    Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_noparam(ResolverActionAttributes.Terminal)
        ' Terminal action, matching the other constants.
        _actions.Add(action0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBackgroundStylePreset2"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBackgroundStyleIndexType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msobackgroundstyleindex.msobackgroundstylepreset2"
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
    ' action "msoBackgroundStylePreset2"
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBackgroundStyleIndexType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 2, the same number msoAutoSizeTextToFitShape yields under the autosize type.
            Dim result0 = IntegerType.Result(2)
            accessor.result = result0
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class ' Preset2Resolver

'''Preset background fill style 3.
'''
'''msoBackgroundStylePreset3
<Export(GetType(IElementResolver))> _
Public Class msoBackgroundStylePreset3Resolver
    Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_noparam(ResolverActionAttributes.Terminal)
        _actions.Add(action0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBackgroundStylePreset3"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject must stay the background style type for this constant to sit with the
            ' others of its set.
            Return OfficeMsoBackgroundStyleIndexType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msobackgroundstyleindex.msobackgroundstylepreset3"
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
    ' action "msoBackgroundStylePreset3"
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBackgroundStyleIndexType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 3; Execute sets the result and the resolved flag on the accessor, then
            ' returns the stored result.
            Dim result0 = IntegerType.Result(3)
            accessor.result = result0
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class ' Preset3Resolver
