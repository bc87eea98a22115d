' Exposes three named paper-size constants to the scripting engine, each as its own resolver class
' that MEF discovers through the IElementResolver export. Every resolver registers a single nested
' action when its metadata is initialised, and that action claims a reference only when it carries
' no parameters. On execution the action wraps a fixed integer (16, 17 or 33) as an IntegerType
' result and stores it on the accessor. The three classes differ only in their name, their Id
' string and that integer.
Imports System
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.excel


#Region "resolvers"



''' <summary>
''' The Export attribute lets MEF composition pick this class up as an IElementResolver without it
''' being registered anywhere by hand.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPaper10x14Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds the one action this resolver offers to the inherited _actions list, passing the
    ''' hideOnIde flag through to it.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a = New action_noparam(ResolverActionAttributes.hideOnIde)
        Me._actions.Add(a)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPaper10x14"
        End Get
    End Property

    ''' <summary>
    ''' Declares the integer result type, which must match the result type id passed by
    ''' action_noparam's constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id()
        End Get
    End Property

    ''' <summary>
    ''' Ties the resolver to subjects of the paper-size type; action_noparam passes the same id as
    ''' its subject, so the two stay in step.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPaperSizeType.Id
        End Get
    End Property

''' <summary>
''' Shared, so the id can be read without an instance; the lower-case dotted form uses the
''' excel.xlpapersize prefix followed by the lower-cased Name.
''' </summary>
Public Shared ReadOnly Property Id As String
    Get
        Return "excel.xlpapersize.xlpaper10x14"
    End Get
End Property

    ''' <summary>
    ''' Delegates to the shared Id so the instance and type-level identifiers can never differ.
    ''' </summary>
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
''' Nested inside each resolver, so the three same-named action_noparam classes are distinct types
''' and do not clash.
''' </summary>
Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("noparam", attributes, ExcelXlPaperSizeType.Id, IntegerType.Id )
    End Sub

    ''' <summary>
    ''' Returns True only for a reference with zero parameters, so a use that supplies arguments is
    ''' not claimed by this action.
    ''' </summary>
    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        If accessor.Has0Params Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Writes the result onto the accessor and marks it resolved, then returns that same object, so
    ''' callers can read the value from either place.
    ''' </summary>
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
                    
        ' Wraps the fixed integer 16 through IntegerType.Result rather than returning a raw
        ' Integer.
        Dim r1 = IntegerType.Result(16)
        accessor.result = r1
        accessor.resolved = True
        Return accessor.result
    End Function
End Class

End Class

''' <summary>
''' Same structure as the 10x14 resolver; only the name, the Id and the returned integer differ.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPaper11x17Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a = New action_noparam(ResolverActionAttributes.hideOnIde)
        Me._actions.Add(a)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPaper11x17"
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
        Return "excel.xlpapersize.xlpaper11x17"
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
                    
        ' The fixed integer for this constant is 17, wrapped the same way as in the other
        ' resolvers.
        Dim r1 = IntegerType.Result(17)
        accessor.result = r1
        accessor.resolved = True
        Return accessor.result
    End Function
End Class

End Class

''' <summary>
''' Third resolver built the same way, differing only in its name, its Id and the value 33.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPaperEnvelopeB4Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a = New action_noparam(ResolverActionAttributes.hideOnIde)
        Me._actions.Add(a)
    End Sub
    
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPaperEnvelopeB4"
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
        Return "excel.xlpapersize.xlpaperenvelopeb4"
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
                    
        ' The fixed integer 33 is the only behavioural difference from the other two actions.
        Dim r1 = IntegerType.Result(33)
        accessor.result = r1
        accessor.resolved = True
        Return accessor.result
    End Function
End Class

End Class

#End Region
