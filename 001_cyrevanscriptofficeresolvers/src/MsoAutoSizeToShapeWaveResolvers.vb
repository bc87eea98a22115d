' Exposes named integer constants to the script engine, each as its own resolver class, plus one
' type-level resolver, MsoAutoSize, that yields a value tagged with the autosize type id. Subject
' and result type ids link them: MsoAutoSize takes an Office subject and produces the autosize
' type, and the autosize constants take that type as their subject and produce an integer. The two
' shape constants at the top instead take the auto-shape type as their subject. Every class is
' exported to MEF as IElementResolver and registers a single parameterless action.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

'''Specifies vertical scrolling.
'''
'''msoShapeVerticalScroll
<Export(GetType(IElementResolver))> _
Public Class msoShapeVerticalScrollResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Fills the inherited _actions list with the one action this constant supports; with only this
    ''' entry registered, an access that fails its CanHandle check has no other action in this class
    ''' to match.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Marked Terminal; all constant resolvers here use Terminal and return a plain integer,
        ' while the type-level MsoAutoSize resolver further down registers its action with None.
        Dim action0 = New action_noparam(ResolverActionAttributes.Terminal)
        _actions.Add(action0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Mixed-case script name of the constant; the Id below is the lowercase, dotted form
            ' of the same name under the auto-shape type prefix.
            Return "msoShapeVerticalScroll"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The constant produces an integer, so ResultTypeIds must agree with the last argument
            ' passed to the action's base constructor.
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Its subject is the auto-shape type, not the autosize type shared by the other
            ' constants in this file, msoShapeWave excepted.
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' Shared so the identifier can be read without an instance; TypeId returns this same
            ' string, so editing it changes both the class-level and the instance identity.
            Return "office.msoautoshapetype.msoshapeverticalscroll"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Returns the shared Id so the instance identifier and the class-level identifier
            ' never differ.
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' "constant" is the image key every constant resolver in this file uses; the
            ' type-level resolver uses its own lowercase name instead.
            Return "constant"
        End Get
    End Property
    ' action "msoShapeVerticalScroll"
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The base receives the action name, the attributes chosen in InitializeMetadata, then
            ' the subject type id and result type id; these two must match the outer class's
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only an access with zero parameters; writing the constant with arguments
            ' makes CanHandle return False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Wraps the fixed value 101 through IntegerType.Result; nothing from scope, context or
            ' the subject is read, so every call yields the same result.
            Dim result0 = IntegerType.Result(101)
            ' The result is stored on the accessor and flagged resolved before being returned, so
            ' a caller can read it from the accessor as well as from the return value.
            accessor.result = result0
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class ' VerticalScrollResolver

'''Specifies a wavy shape.
'''
'''msoShapeWave
<Export(GetType(IElementResolver))> _
Public Class msoShapeWaveResolver
    Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_noparam(ResolverActionAttributes.Terminal)
        _actions.Add(action0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoShapeWave"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' Same pattern as the scroll constant: the auto-shape type prefix followed by the
            ' lowercased Name.
            Return "office.msoautoshapetype.msoshapewave"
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
    ' action "msoShapeWave"
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Same zero-parameter rule as every action in this file; an access with one or more
            ' arguments is refused.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 103 as an integer result; like the other constants, the value is hard-coded
            ' and independent of the accessor's subject.
            Dim result0 = IntegerType.Result(103)
            accessor.result = result0
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class ' WaveResolver

'''Mixed autosize settings.
'''
'''msoAutoSizeMixed
<Export(GetType(IElementResolver))> _
Public Class msoAutoSizeMixedResolver
    Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_noparam(ResolverActionAttributes.Terminal)
        _actions.Add(action0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAutoSizeMixed"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the autosize type, which the MsoAutoSize resolver further down
            ' returns as its result type, linking the two.
            Return OfficeMsoAutoSizeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoautosize.msoautosizemixed"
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
    ' action "msoAutoSizeMixed"
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoSizeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Negative values pass through unchanged as IntegerType.Result(-2);
            ' msoBackgroundStyleMixed also yields -2, so the two differ only by their subject
            ' type, not by value.
            Dim result0 = IntegerType.Result(-2)
            accessor.result = result0
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class ' MixedResolver

'''No autosizing.
'''
'''msoAutoSizeNone
<Export(GetType(IElementResolver))> _
Public Class msoAutoSizeNoneResolver
    Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_noparam(ResolverActionAttributes.Terminal)
        _actions.Add(action0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAutoSizeNone"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoSizeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' Autosize constants share the office.msoautosize prefix, which is exactly the Id of
            ' the MsoAutoSize resolver.
            Return "office.msoautosize.msoautosizenone"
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
    ' action "msoAutoSizeNone"
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoSizeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Zero is a real constant here, not a missing value; msoBackgroundStyleNotAPreset also
            ' yields 0, under a different subject type.
            Dim result0 = IntegerType.Result(0)
            accessor.result = result0
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class ' NoneResolver

'''Represents the autosize settings of a shape's text.
'''
'''MsoAutoSize
<Export(GetType(IElementResolver))> _
Public Class MsoAutoSizeResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' The only non-constant class in this file: its action is registered with None rather than
    ''' Terminal.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoAutoSize"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Produces the autosize type id rather than an integer; this is the id the autosize
            ' constants in this file take as their subject.
            Return OfficeMsoAutoSizeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Starts from the general Office type, so this resolver sits one step above the
            ' autosize constants.
            Return OfficeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoautosize"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Uses its own lowercase name as image key instead of the shared "constant" key.
            Return "msoautosize"
        End Get
    End Property
    ' action "MsoAutoSize"
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject and result are the reverse of the constants' arrangement: Office type in,
            ' autosize type out.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoAutoSizeType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Builds a new Result and sets only its TypeId, so the returned value is typed as the
            ' autosize type with nothing else filled in.
            Dim result0 = New Result()
            result0.TypeId = OfficeMsoAutoSizeType.Id
            accessor.result = result0
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class ' AutoSizeResolver

'''Sets the autosize setting to exactly fit the shape to the text. This constant corresponds to the Resize shape to fit text option in the PowerPoint user interface.
'''
'''msoAutoSizeShapeToFitText
<Export(GetType(IElementResolver))> _
Public Class msoAutoSizeShapeToFitTextResolver
    Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_noparam(ResolverActionAttributes.Terminal)
        _actions.Add(action0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAutoSizeShapeToFitText"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoSizeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoautosize.msoautosizeshapetofittext"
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
    ' action "msoAutoSizeShapeToFitText"
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoSizeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Yields 1, the same number as msoBackgroundStylePreset1; only the subject type keeps
            ' them apart.
            Dim result0 = IntegerType.Result(1)
            accessor.result = result0
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class ' ShapeToFitTextResolver

'''Sets the autosize setting to exactly fit the text to the shape. Not supported in PowerPoint presentations.
'''
'''msoAutoSizeTextToFitShape
<Export(GetType(IElementResolver))> _
Public Class msoAutoSizeTextToFitShapeResolver
    Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_noparam(ResolverActionAttributes.Terminal)
        _actions.Add(action0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAutoSizeTextToFitShape"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoSizeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoautosize.msoautosizetexttofitshape"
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
    ' action "msoAutoSizeTextToFitShape"
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoSizeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' As elsewhere, arguments are not allowed; this constant never takes input that could
            ' alter its value.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Yields 2; with None at 0, ShapeToFitText at 1 and Mixed at -2, these are all the
            ' autosize values defined in this file.
            Dim result0 = IntegerType.Result(2)
            accessor.result = result0
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class ' TextToFitShapeResolver
