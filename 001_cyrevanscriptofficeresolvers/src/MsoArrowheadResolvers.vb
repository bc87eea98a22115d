' Defines MEF-exported element resolvers for arrowhead length, style and width names, each
' answering a lookup with a fixed result. Every class supplies metadata (Name, a dotted lower-case
' Id, subject and result type ids, an image key) and registers one nested action_noparam in
' InitializeMetadata. That action accepts only parameterless accessors, writes its result onto the
' accessor and marks it resolved. Constant resolvers take the length, style or width type as
' subject and yield an IntegerType value. MsoArrowheadLengthResolver and MsoArrowheadStyleResolver
' take OfficeType as subject and yield a Result holding only the enum type id, which is the
' subject type of their constants.
Option Explicit On
Option Infer Off

Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolves msoArrowheadLengthMedium to the integer 2 when the subject is
''' OfficeMsoArrowheadLengthType. The Export attribute publishes the class to a MEF container under
''' the IElementResolver contract, so removing it keeps the resolver from being composed at all.
''' </summary>
<Export(GetType(IElementResolver))> _
   Public Class msoArrowheadLengthMediumResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Name keeps the mixed-case spelling, while Id below is the lower-cased name appended to the
    ''' parent Id office.msoarrowheadlength.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoArrowheadLengthMedium"
        End Get
    End Property
    ''' <summary>
    ''' Although the property name is plural, it returns a single type id; the value must match the
    ''' last argument passed to the action's base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' Ties this constant to the length enum type, which is the result type of
    ''' MsoArrowheadLengthResolver, so the two levels line up.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoArrowheadLengthType.Id
        End Get
    End Property
    ''' <summary>
    ''' Shared so other code can read the id without an instance; TypeId returns this same value, so
    ''' the two never diverge.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoarrowheadlength.msoarrowheadlengthmedium"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' Every constant resolver in this file reports the image key constant; only the two enum-type
    ''' resolvers use their own keys.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Registers the only action in the inherited _actions list, so a lookup that carries arguments
    ''' has no action here to handle it.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(ResolverActionAttributes.eval)
        _actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' The base constructor receives the action name, the flags, the subject type id and the
        ''' result type id, in that order, repeating the outer class's SubjectTypeIds and
        ''' ResultTypeIds.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoArrowheadLengthType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only when the accessor has no parameters; an accessor with one or more
        ''' arguments gets False and is not executed by this action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' abort if accessor has arguments.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Ignores resolver, scope and context and always produces the same value, so repeated
        ''' calls give equal results.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' assigns the value.
            accessor.result = IntegerType.Result(2)
            ' The result is stored on the accessor and also returned, so a caller reading either
            ' one sees the same object.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoArrowheadLengthMixed to -2, the only negative length constant here; Short, Medium
''' and Long give 1, 2 and 3. msoArrowheadStyleMixed also returns -2, but under a different subject
''' type.
''' </summary>
<Export(GetType(IElementResolver))> _
   Public Class msoArrowheadLengthMixedResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoArrowheadLengthMixed"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoArrowheadLengthType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoarrowheadlength.msoarrowheadlengthmixed"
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
    ''' One eval-flagged action, built the same way as in the other constant resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(ResolverActionAttributes.eval)
        _actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoArrowheadLengthType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' abort if accessor has arguments.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Produces IntegerType.Result(-2) no matter what scope or context hold.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' assigns the value.
            accessor.result = IntegerType.Result(-2)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves the name MsoArrowheadLength on an OfficeType subject to the length enum type rather
''' than to a number. Its result type id is the subject type id of the Short, Medium, Long and Mixed
''' length constants.
''' </summary>
<Export(GetType(IElementResolver))> _
   Public Class MsoArrowheadLengthResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoArrowheadLength"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoArrowheadLengthType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' Parent Id; each length constant's Id begins with this string followed by a dot.
            Return "office.msoarrowheadlength"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' Uses its own image key instead of constant, which distinguishes the type entry from its
    ''' values.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msoarrowheadlength"
        End Get
    End Property

    ''' <summary>
    ''' Passes ResolverActionAttributes.None where the constant resolvers pass eval; that flag is
    ''' the only difference in how the action is registered.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject and result are reversed compared with the constants: OfficeType in,
            ' OfficeMsoArrowheadLengthType out.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoArrowheadLengthType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' abort if accessor has arguments.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Builds a new Result on each call and sets only its TypeId, so the outcome names the enum
        ''' type and carries no integer value.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' assigns the value.
            Dim typeResult As New Result
            typeResult.TypeId = OfficeMsoArrowheadLengthType.Id
            accessor.result = typeResult
            ' Marked resolved just like the constants, even though no value was assigned.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoArrowheadLong to 3, the highest of the length constants (Short 1, Medium 2, Long 3).
''' </summary>
<Export(GetType(IElementResolver))> _
   Public Class msoArrowheadLongResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoArrowheadLong"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoArrowheadLengthType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoarrowheadlength.msoarrowheadlong"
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

    Protected Overrides Sub InitializeMetadata()
        ' One eval action; if an accessor has arguments, CanHandle rejects it and this resolver
        ' produces nothing.
        Dim action1 As New action_noparam(ResolverActionAttributes.eval)
        _actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoArrowheadLengthType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' abort if accessor has arguments.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Writes the fixed integer 3 into the accessor.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' assigns the value.
            accessor.result = IntegerType.Result(3)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoArrowheadShort to 1 under the length subject type; msoArrowheadNone and
''' msoArrowheadNarrow also return 1, but their subject types differ, so the names stay distinct.
''' </summary>
<Export(GetType(IElementResolver))> _
   Public Class msoArrowheadShortResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoArrowheadShort"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoArrowheadLengthType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoarrowheadlength.msoarrowheadshort"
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

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(ResolverActionAttributes.eval)
        _actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoArrowheadLengthType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' abort if accessor has arguments.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Writes IntegerType.Result(1) and flags the accessor as resolved before returning it.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' assigns the value.
            accessor.result = IntegerType.Result(1)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoArrowheadDiamond to 5 with OfficeMsoArrowheadStyleType as subject; its Id sits under
''' office.msoarrowheadstyle.
''' </summary>
<Export(GetType(IElementResolver))> _
   Public Class msoArrowheadDiamondResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoArrowheadDiamond"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoArrowheadStyleType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoarrowheadstyle.msoarrowheaddiamond"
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

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(ResolverActionAttributes.eval)
        _actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' The subject here is the style type, so both this argument and SubjectTypeIds must change
        ''' together if the class is moved to another group.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoArrowheadStyleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' abort if accessor has arguments.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Always produces 5; the arguments are not consulted.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' assigns the value.
            accessor.result = IntegerType.Result(5)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoArrowheadNone to 1, the lowest style value; the style constants in this file cover 1
''' through 6 plus -2 for the mixed entry.
''' </summary>
<Export(GetType(IElementResolver))> _
   Public Class msoArrowheadNoneResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoArrowheadNone"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoArrowheadStyleType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoarrowheadstyle.msoarrowheadnone"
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

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(ResolverActionAttributes.eval)
        _actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoArrowheadStyleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' abort if accessor has arguments.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Writes the fixed integer 1 into the accessor.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' assigns the value.
            accessor.result = IntegerType.Result(1)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoArrowheadOpen to 3 under the style subject type; msoArrowheadLong also yields 3, but
''' under the length type.
''' </summary>
<Export(GetType(IElementResolver))> _
   Public Class msoArrowheadOpenResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoArrowheadOpen"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoArrowheadStyleType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoarrowheadstyle.msoarrowheadopen"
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

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(ResolverActionAttributes.eval)
        _actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoArrowheadStyleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' abort if accessor has arguments.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Produces IntegerType.Result(3) and marks the accessor resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' assigns the value.
            accessor.result = IntegerType.Result(3)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoArrowheadOval to 6, the highest style value returned in this file.
''' </summary>
<Export(GetType(IElementResolver))> _
   Public Class msoArrowheadOvalResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoArrowheadOval"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoArrowheadStyleType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoarrowheadstyle.msoarrowheadoval"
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

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(ResolverActionAttributes.eval)
        _actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoArrowheadStyleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' abort if accessor has arguments.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Writes the fixed integer 6 into the accessor.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' assigns the value.
            accessor.result = IntegerType.Result(6)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoArrowheadStealth to 4 under the style subject type.
''' </summary>
<Export(GetType(IElementResolver))> _
   Public Class msoArrowheadStealthResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoArrowheadStealth"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoArrowheadStyleType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoarrowheadstyle.msoarrowheadstealth"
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

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(ResolverActionAttributes.eval)
        _actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoArrowheadStyleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' abort if accessor has arguments.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Produces IntegerType.Result(4) regardless of scope or context.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' assigns the value.
            accessor.result = IntegerType.Result(4)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoArrowheadStyleMixed to -2, the same number as msoArrowheadLengthMixed; it is kept
''' apart by its style subject type and its own Id.
''' </summary>
<Export(GetType(IElementResolver))> _
   Public Class msoArrowheadStyleMixedResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoArrowheadStyleMixed"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoArrowheadStyleType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoarrowheadstyle.msoarrowheadstylemixed"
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

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(ResolverActionAttributes.eval)
        _actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoArrowheadStyleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' abort if accessor has arguments.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Writes the fixed integer -2 into the accessor.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' assigns the value.
            accessor.result = IntegerType.Result(-2)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves the name MsoArrowheadStyle on an OfficeType subject to the style enum type; every style
''' constant above uses that type as its subject.
''' </summary>
<Export(GetType(IElementResolver))> _
   Public Class MsoArrowheadStyleResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoArrowheadStyle"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoArrowheadStyleType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' Parent Id for the style constants, whose Ids all start with office.msoarrowheadstyle
            ' followed by a dot.
            Return "office.msoarrowheadstyle"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msoarrowheadstyle"
        End Get
    End Property

    ''' <summary>
    ''' Registers its action with None rather than eval, matching MsoArrowheadLengthResolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoArrowheadStyleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' abort if accessor has arguments.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Returns a fresh Result whose only content is the style type id, with no integer value
        ''' attached.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' assigns the value.
            Dim typeResult As New Result
            typeResult.TypeId = OfficeMsoArrowheadStyleType.Id
            accessor.result = typeResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoArrowheadTriangle to 2 under the style subject type; this is the same number as
''' msoArrowheadLengthMedium under the length type.
''' </summary>
<Export(GetType(IElementResolver))> _
   Public Class msoArrowheadTriangleResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoArrowheadTriangle"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoArrowheadStyleType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoarrowheadstyle.msoarrowheadtriangle"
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

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(ResolverActionAttributes.eval)
        _actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoArrowheadStyleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' abort if accessor has arguments.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Writes the fixed integer 2 into the accessor.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' assigns the value.
            accessor.result = IntegerType.Result(2)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves msoArrowheadNarrow to 1 with OfficeMsoArrowheadWidthType as subject, the only width
''' constant in this file; its Id sits under office.msoarrowheadwidth.
''' </summary>
<Export(GetType(IElementResolver))> _
   Public Class msoArrowheadNarrowResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoArrowheadNarrow"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoArrowheadWidthType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoarrowheadwidth.msoarrowheadnarrow"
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

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(ResolverActionAttributes.eval)
        _actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Both type ids name the width type, matching the outer class's SubjectTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoArrowheadWidthType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' abort if accessor has arguments.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Always produces 1, the same number as msoArrowheadShort and msoArrowheadNone but under
        ''' the width subject type.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' assigns the value.
            accessor.result = IntegerType.Result(1)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
