' Exposes three named integer constants to the script engine, each as its own resolver class that
' MEF discovers through the IElementResolver export. xlFreeFloating, xlMoveAndSize and xlMove all
' take a subject of the ExcelXlPlacementType id and produce an IntegerType result. Each resolver
' registers one parameterless action in InitializeMetadata. When an element is used without
' arguments, CanHandle accepts it, and Execute writes the fixed integer into the accessor, marks
' it resolved and returns it. The three classes differ only in name, id and the integer they
' return.
Imports System.ComponentModel.Composition
Imports System.ComponentModel.Composition.Primitives
Imports cyrevan.script.common
Imports cyrevan.script.excel

''' <summary>
''' The Export attribute lets a MEF catalog pick up this class as an IElementResolver, so no code
''' here constructs or registers it by hand.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlFreeFloatingResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the single action this resolver offers. It is flagged ReturnsResult, and its
    ''' CanHandle only accepts parameterless use, so no action of this resolver accepts a use that
    ''' passes arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.ReturnsResult)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFreeFloating"
        End Get
    End Property

    ''' <summary>
    ''' The result and subject type ids returned here repeat the ids passed to the action_noparam
    ''' constructor below. Changing one side without the other leaves the resolver and its action
    ''' declaring different types.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPlacementType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance. Overloads hides any inherited member
    ''' named Id, and TypeId returns this same string so the static and instance views agree.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.xlplacement.xlfreefloating"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Every constant in this file uses the common "constant" image key rather than a key of its
    ''' own.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Each resolver nests its own action_noparam, so the same simple name appears in every class
    ''' without clashing. This one is the only one that returns 3.
    ''' </summary>
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Arguments are the action key "noparam", the caller's attributes, then the subject
            ' type id and the result type id in that order, mirroring SubjectTypeIds and
            ' ResultTypeIds of the enclosing resolver.
            MyBase.New("noparam", attributes, ExcelXlPlacementType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only the parameter count decides. The resolver, scope and context arguments are not
        ''' consulted, and neither is the subject's type.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        ''' <summary>
        ''' Example: a parameterless use of xlFreeFloating reaches here, IntegerType.Result(3) is
        ''' stored on the accessor, and that same Result is returned.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As Result = IntegerType.Result(3)
            accessor.result = result
            ' The result is stored before the accessor is flagged resolved, and the return value
            ' is read back from the accessor, so the caller receives the object the accessor now
            ' holds.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Same shape as xlFreeFloatingResolver. Only the name, the id and the returned integer (1) differ.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlMoveAndSizeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.ReturnsResult)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlMoveAndSize"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPlacementType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.xlplacement.xlmoveandsize"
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

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPlacementType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A parameterless use of xlMoveAndSize yields IntegerType.Result(1). The subject's own
            ' state plays no part.
            Dim result As Result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Third constant of the placement group, registered the same way. Its action returns 2.
''' </summary>
<Export(GetType(IElementResolver))> _
  Public Class xlMoveResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.ReturnsResult)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlMove"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPlacementType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.xlplacement.xlmove"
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

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPlacementType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 2, built without looking at the subject, scope or context.
            Dim result As Result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
