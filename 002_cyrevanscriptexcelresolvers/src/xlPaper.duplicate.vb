Imports System
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.excel

''' <summary>
''' Hidden constant with the same structure as the resolvers above; only its own Name, Id and
''' code change.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPaperA3Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Overrides the base hook that fills _actions. It adds exactly one action, so this resolver's
    ''' value comes only from the zero-parameter action nested below.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' `New action_noparam` binds to the class nested in xlPaperA3Resolver, because VB finds a
        ' type's own nested names before outer ones. That is how each resolver in this file gets
        ' its own constant while every action carries the same class name.
        Dim a = New action_noparam(ResolverActionAttributes.hideOnIde)
        Me._actions.Add(a)
    End Sub
    
    ''' <summary>
    ''' The mixed-case spelling "xlPaperA3" is the name; the Id below is this same text lower-cased
    ''' after the "excel.xlpapersize." prefix.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPaperA3"
        End Get
    End Property

    ''' <summary>
    ''' This is the same IntegerType.Id that the nested action passes as its last constructor
    ''' argument, and it matches the Integer that Execute produces. Change both together.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    ''' <summary>
    ''' The subject is the paper-size type. The action's constructor receives the same
    ''' ExcelXlPaperSizeType.Id as its subject id, so the resolver and its action describe the same
    ''' pairing.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPaperSizeType.Id
        End Get
    End Property

''' <summary>
''' Shared, so the id can be read as xlPaperA3Resolver.Id without an instance. TypeId forwards to
''' it, which keeps each class's id string in one place.
''' </summary>
Public Shared ReadOnly Property Id As String
    Get
        Return "excel.xlpapersize.xlpapera3"
    End Get
End Property

    ''' <summary>
    ''' Instance view of the shared Id. `Id()` only reads the property; the empty parentheses pass
    ''' no arguments.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property

    ''' <summary>
    ''' Each of the thirteen resolvers in this file reports the same "constant" image key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


''' <summary>
''' Nested in xlPaperA3Resolver, so this action_noparam does not clash with its namesakes.
''' </summary>
Public Class action_noparam
    Inherits ElementResolverAction

    ''' <summary>
    ''' The action name "noparam" is identical in every nested action. What sets them apart is the
    ''' enclosing resolver and the number Execute returns.
    ''' </summary>
    Public Sub New(ByVal attributes As ResolverActionAttributes)
        ' The arguments are, in order: action name, the caller's attribute flags, subject type id
        ' and result type id.
        MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id )
    End Sub

    ''' <summary>
    ''' Accepts a reference only when the accessor reports zero parameters. A use written with
    ''' arguments gets False here, so this action does not handle it.
    ''' </summary>
    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        If accessor.Has0Params Then
            Return True
        End If
        ' Any other parameter count falls through to False. There is no error path; the action
        ' simply declines.
        Return False
    End Function

    ''' <summary>
    ''' The resolver, scope and context arguments are not read. The result depends only on the
    ''' literal below, so every call yields the same value.
    ''' </summary>
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
                    
        ' Code 8, lower than xlPaper10x14's 16 even though A3 sorts after it by name.
        Dim r1 = IntegerType.Result(8)
        ' The Integer result is stored on the accessor, so it reaches the caller through the
        ' accessor as well as through the return value.
        accessor.result = r1
        ' The flag is set after the result is stored, so once resolved is True, accessor.result
        ' already holds the Integer.
        accessor.resolved = True
        ' Returns the value read back from accessor.result rather than r1, so the caller gets what
        ' the accessor holds after the assignment.
        Return accessor.result
    End Function
End Class

End Class

''' <summary>
''' MEF export under the IElementResolver contract. A container that imports IElementResolver parts
''' discovers this class alongside the other twelve paper-size resolvers in the file.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPaperA4Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Resolves to xlPaperA4Resolver.action_noparam, the copy whose Execute yields 9, not the
        ' A3 copy declared earlier in the file.
        Dim a = New action_noparam(ResolverActionAttributes.hideOnIde)
        Me._actions.Add(a)
    End Sub
    
    ''' <summary>
    ''' "xlPaperA4" is a prefix of "xlPaperA4Small", but the two are separate resolvers. Their full
    ''' ids differ, so the strings do not collide.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPaperA4"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    ''' <summary>
    ''' The same subject id as every other resolver here, which groups all thirteen codes under the
    ''' one paper-size type.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPaperSizeType.Id
        End Get
    End Property

Public Shared ReadOnly Property Id As String
    Get
        ' The id is the lower-case form of the Name "xlPaperA4" under the shared prefix. Keep
        ' the two in step if either is renamed.
        Return "excel.xlpapersize.xlpapera4"
    End Get
End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


''' <summary>
''' Constructor and CanHandle are the same as in the A3 action; only the constant in Execute
''' differs.
''' </summary>
Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id )
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        ' Trace: a bare xlPaperA4 has zero parameters, so this returns True and Execute runs. A
        ' use written with one argument makes Has0Params false and returns False.
        If accessor.Has0Params Then
            Return True
        End If
        Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
                    
        ' Code 9. A bare reference to xlPaperA4 yields the Integer 9.
        Dim r1 = IntegerType.Result(9)
        ' Continuing the trace, accessor.result now holds IntegerType.Result(9), resolved is then
        ' set to True, and that same stored result is returned.
        accessor.result = r1
        accessor.resolved = True
        Return accessor.result
    End Function
End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class xlPaperA4SmallResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Binds to the nested action of xlPaperA4SmallResolver, so this constant resolves to 10 rather
    ''' than xlPaperA4's 9.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a = New action_noparam(ResolverActionAttributes.hideOnIde)
        ' The action is hidden like the others, so xlPaperA4Small also stays out of the
        ' editor's listings.
        Me._actions.Add(a)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            ' The Id lower-cases every letter of this name, "Small" included, giving
            ' "xlpapera4small".
            Return "xlPaperA4Small"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPaperSizeType.Id
        End Get
    End Property

Public Shared ReadOnly Property Id As String
    Get
        Return "excel.xlpapersize.xlpapera4small"
    End Get
End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
        ' The subject and result ids passed here match SubjectTypeIds and ResultTypeIds of the
        ' enclosing resolver, as in every other action in the file.
        MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id )
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        If accessor.Has0Params Then
            Return True
        End If
        Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
                    
        ' Code 10, one above xlPaperA4's 9.
        Dim r1 = IntegerType.Result(10)
        ' Same store, flag and return sequence as the other actions; only the value 10 differs.
        accessor.result = r1
        accessor.resolved = True
        Return accessor.result
    End Function
End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class xlPaperA5Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' A single hidden action again, the same pattern as the A sizes above.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a = New action_noparam(ResolverActionAttributes.hideOnIde)
        Me._actions.Add(a)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            ' Ends the A run. Its code of 11 continues the 8, 9, 10 sequence of A3, A4 and
            ' A4Small.
            Return "xlPaperA5"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPaperSizeType.Id
        End Get
    End Property

Public Shared ReadOnly Property Id As String
    Get
        ' Lower-case form of "xlPaperA5" under the shared prefix. Keep it in step with Name if
        ' either is renamed.
        Return "excel.xlpapersize.xlpapera5"
    End Get
End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id )
    End Sub

    ''' <summary>
    ''' Only zero-parameter references are accepted, so xlPaperA5 behaves as a value, not a
    ''' function.
    ''' </summary>
    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        If accessor.Has0Params Then
            Return True
        End If
        Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
                    
        ' Code 11 for xlPaperA5.
        Dim r1 = IntegerType.Result(11)
        ' Stores 11 on the accessor before setting resolved, the same ordering as the A3 action.
        accessor.result = r1
        accessor.resolved = True
        Return accessor.result
    End Function
End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class xlPaperB4Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The nested action chosen here yields 12.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a = New action_noparam(ResolverActionAttributes.hideOnIde)
        Me._actions.Add(a)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            ' A B size. Its code 12 directly follows A5's 11.
            Return "xlPaperB4"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPaperSizeType.Id
        End Get
    End Property

Public Shared ReadOnly Property Id As String
    Get
        ' The id uses "xlpaperb4", distinct from any envelope id that also contains B4.
        Return "excel.xlpapersize.xlpaperb4"
    End Get
End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id )
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        If accessor.Has0Params Then
            Return True
        End If
        Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
                    
        ' Code 12 for xlPaperB4. This is a different constant from xlPaperEnvelopeB4, which
        ' returns 33.
        Dim r1 = IntegerType.Result(12)
        ' Stores the Integer 12, then marks the accessor resolved and returns what it holds.
        accessor.result = r1
        accessor.resolved = True
        Return accessor.result
    End Function
End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class xlPaperB5Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the one hidden zero-parameter action, whose Execute gives 13.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a = New action_noparam(ResolverActionAttributes.hideOnIde)
        Me._actions.Add(a)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            ' B5 closes the A and B run. Across the file, the codes fill 8 to 13 and 19 to 25 with
            ' no value repeated, leaving 14 to 18 unused here.
            Return "xlPaperB5"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPaperSizeType.Id
        End Get
    End Property

Public Shared ReadOnly Property Id As String
    Get
        Return "excel.xlpapersize.xlpaperb5"
    End Get
End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id )
    End Sub

    ''' <summary>
    ''' With zero parameters this returns True; with any other count the action declines.
    ''' </summary>
    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        If accessor.Has0Params Then
            Return True
        End If
        Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
                    
        ' Code 13 for xlPaperB5.
        Dim r1 = IntegerType.Result(13)
        ' Stores 13, the highest code in the A and B run.
        accessor.result = r1
        accessor.resolved = True
        Return accessor.result
    End Function
End Class

End Class

''' <summary>
''' The Name keeps the lower-case "sheet" of "xlPaperCsheet", and the Id lower-cases the whole
''' name.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPaperCsheetResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Binds to this resolver's own nested action, which produces 24.
        Dim a = New action_noparam(ResolverActionAttributes.hideOnIde)
        Me._actions.Add(a)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPaperCsheet"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPaperSizeType.Id
        End Get
    End Property

Public Shared ReadOnly Property Id As String
    Get
        ' "xlPaperCsheet" lower-cased in full becomes "xlpapercsheet" under the prefix.
        Return "excel.xlpapersize.xlpapercsheet"
    End Get
End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id )
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        If accessor.Has0Params Then
            Return True
        End If
        Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
                    
        ' Code 24. The sheet codes sit outside the A and B run of 8 to 13.
        Dim r1 = IntegerType.Result(24)
        ' Stores 24 on the accessor, then sets resolved and returns the stored value.
        accessor.result = r1
        accessor.resolved = True
        Return accessor.result
    End Function
End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class xlPaperDsheetResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Hidden zero-parameter action again; its Execute yields 25, the highest code in the file.
        Dim a = New action_noparam(ResolverActionAttributes.hideOnIde)
        Me._actions.Add(a)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            ' Same lower-case "sheet" spelling as xlPaperCsheet; the Id lower-cases it to
            ' "xlpaperdsheet".
            Return "xlPaperDsheet"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPaperSizeType.Id
        End Get
    End Property

Public Shared ReadOnly Property Id As String
    Get
        Return "excel.xlpapersize.xlpaperdsheet"
    End Get
End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id )
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        If accessor.Has0Params Then
            Return True
        End If
        Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
                    
        ' Code 25, one above xlPaperCsheet's 24.
        Dim r1 = IntegerType.Result(25)
        ' Stores 25 and follows the same store, flag and return order as the other actions.
        accessor.result = r1
        accessor.resolved = True
        Return accessor.result
    End Function
End Class

End Class

''' <summary>
''' The envelope resolvers follow the same pattern. Their codes run 19 to 23 by envelope number,
''' but 13 is skipped and 14 gets the next code.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPaperEnvelope10Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Creates the nested action that returns 20 for this envelope.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a = New action_noparam(ResolverActionAttributes.hideOnIde)
        Me._actions.Add(a)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            ' The envelope number is part of the name, and the Id carries it unchanged:
            ' "xlpaperenvelope10".
            Return "xlPaperEnvelope10"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPaperSizeType.Id
        End Get
    End Property

Public Shared ReadOnly Property Id As String
    Get
        Return "excel.xlpapersize.xlpaperenvelope10"
    End Get
End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id )
    End Sub

    ''' <summary>
    ''' Only a bare reference is accepted; any parameters make this return False.
    ''' </summary>
    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        If accessor.Has0Params Then
            Return True
        End If
        Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
                    
        ' Code 20 for xlPaperEnvelope10.
        Dim r1 = IntegerType.Result(20)
        ' Stores 20, one above Envelope9's 19, then marks the accessor resolved.
        accessor.result = r1
        accessor.resolved = True
        Return accessor.result
    End Function
End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class xlPaperEnvelope11Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a = New action_noparam(ResolverActionAttributes.hideOnIde)
        Me._actions.Add(a)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            ' Envelope 11, whose code is 21.
            Return "xlPaperEnvelope11"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPaperSizeType.Id
        End Get
    End Property

Public Shared ReadOnly Property Id As String
    Get
        Return "excel.xlpapersize.xlpaperenvelope11"
    End Get
End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id )
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        If accessor.Has0Params Then
            Return True
        End If
        Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
                    
        ' Code 21 for xlPaperEnvelope11.
        Dim r1 = IntegerType.Result(21)
        ' Stores 21 on the accessor, then resolved is set and the stored result is returned.
        accessor.result = r1
        accessor.resolved = True
        Return accessor.result
    End Function
End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class xlPaperEnvelope12Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a = New action_noparam(ResolverActionAttributes.hideOnIde)
        Me._actions.Add(a)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            ' Envelope 12, whose code is 22.
            Return "xlPaperEnvelope12"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPaperSizeType.Id
        End Get
    End Property

Public Shared ReadOnly Property Id As String
    Get
        Return "excel.xlpapersize.xlpaperenvelope12"
    End Get
End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id )
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        If accessor.Has0Params Then
            Return True
        End If
        Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
                    
        ' Code 22 for xlPaperEnvelope12.
        Dim r1 = IntegerType.Result(22)
        ' Stores 22. The next envelope resolver, number 14, takes 23 because there is no envelope
        ' 13 in this group.
        accessor.result = r1
        accessor.resolved = True
        Return accessor.result
    End Function
End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class xlPaperEnvelope14Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a = New action_noparam(ResolverActionAttributes.hideOnIde)
        Me._actions.Add(a)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            ' Number 14 carries the code 23, which ends the 19 to 25 block before the sheet codes
            ' 24 and 25.
            Return "xlPaperEnvelope14"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPaperSizeType.Id
        End Get
    End Property

Public Shared ReadOnly Property Id As String
    Get
        Return "excel.xlpapersize.xlpaperenvelope14"
    End Get
End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id )
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        If accessor.Has0Params Then
            Return True
        End If
        Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
                    
        ' Code 23 for xlPaperEnvelope14, which directly follows xlPaperEnvelope12's 22.
        Dim r1 = IntegerType.Result(23)
        ' Stores 23 before resolved is set, the same ordering as every action in the file.
        accessor.result = r1
        accessor.resolved = True
        Return accessor.result
    End Function
End Class

End Class

''' <summary>
''' Although this resolver is declared after Envelope14, its code is the lowest in the envelope
''' group.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPaperEnvelope9Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a = New action_noparam(ResolverActionAttributes.hideOnIde)
        Me._actions.Add(a)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            ' The name carries no leading zero, so the Id is "xlpaperenvelope9".
            Return "xlPaperEnvelope9"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPaperSizeType.Id
        End Get
    End Property

Public Shared ReadOnly Property Id As String
    Get
        Return "excel.xlpapersize.xlpaperenvelope9"
    End Get
End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id )
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        If accessor.Has0Params Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Trace for a bare xlPaperEnvelope9: CanHandle sees zero parameters and returns True, then
    ''' this method stores IntegerType.Result(19), sets resolved to True and returns the stored
    ''' result.
    ''' </summary>
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
                    
        ' Code 19. The envelope codes rise by number, so Envelope9 gets 19 and Envelope10 gets
        ' 20.
        Dim r1 = IntegerType.Result(19)
        ' Stores 19, the lowest envelope code, on the accessor before the resolved flag is set.
        accessor.result = r1
        accessor.resolved = True
        Return accessor.result
    End Function
End Class

End Class
