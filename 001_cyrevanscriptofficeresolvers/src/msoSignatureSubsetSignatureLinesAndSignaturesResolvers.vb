' Defines five MEF-exported resolvers, each mapping a MsoSignatureSubset subject to one fixed
' integer. Each registers a single parameterless action with attribute value 128, reports
' IntegerType as its result type and "constant" as its image key. Each id is
' "office.msosignaturesubset." plus the lowercased Name. Their subject type id is the result type
' id of MsoSignatureSubsetResolver. No subject data is read: each Execute wraps its literal with
' IntegerType.Result, stores it on the accessor, marks the accessor resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoSignatureSubsetSignatureLinesResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Every constant resolver in this file passes 128, unlike the 0 used by the group
        ' resolver. This is the only action, so access with parameters is not handled.
        Dim a As New action_noparam(128) : _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoSignatureSubsetSignatureLines"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSignatureSubsetType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id is the group id, a dot and the lowercased Name. Both are plain literals and
            ' nothing derives one from the other, so a rename has to update both.
            Return "office.msosignaturesubset.msosignaturesubsetsignaturelines"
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

    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("noparam", attributes, OfficeMsoSignatureSubsetType.Id, IntegerType.Id) : End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Returns True only for zero-parameter access; any argument makes this resolver
            ' decline.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Every access gives 2, and resolver, scope and context are ignored. The accessor is
            ' marked resolved with the same Result that is returned.
            Dim r As Result = IntegerType.Result(2) : accessor.result = r : accessor.resolved = True : Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Has the same shape as the resolver above; only Name, Id and the returned literal differ.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSignatureSubsetSignatureLinesSignedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(128) : _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoSignatureSubsetSignatureLinesSigned"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSignatureSubsetType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msosignaturesubset.msosignaturesubsetsignaturelinessigned"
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

    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
        ' The subject and result type ids given to the action repeat this resolver's
        ' SubjectTypeIds and ResultTypeIds. Changing one pair without the other makes them
        ' disagree.
        MyBase.New("noparam", attributes, OfficeMsoSignatureSubsetType.Id, IntegerType.Id) : End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' For example, msoSignatureSubsetSignatureLinesSigned resolves to the integer 3 on any
            ' signature subset, whatever the subject holds.
            Dim r As Result = IntegerType.Result(3) : accessor.result = r : accessor.resolved = True : Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Follows the same single-action, fixed-value pattern and returns 4.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSignatureSubsetSignatureLinesUnsignedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(128) : _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoSignatureSubsetSignatureLinesUnsigned"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSignatureSubsetType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msosignaturesubset.msosignaturesubsetsignaturelinesunsigned"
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

    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("noparam", attributes, OfficeMsoSignatureSubsetType.Id, IntegerType.Id) : End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The value 4 comes only from this literal. Changing it changes what every script sees
            ' for msoSignatureSubsetSignatureLinesUnsigned, and no other line here needs updating.
            Dim r As Result = IntegerType.Result(4) : accessor.result = r : accessor.resolved = True : Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' This resolver returns 0 and the next returns 1, so the values in this file run 2, 3, 4, 0, 1 in
''' source order rather than ascending.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSignatureSubsetSignaturesAllSigsResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(128) : _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoSignatureSubsetSignaturesAllSigs"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSignatureSubsetType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msosignaturesubset.msosignaturesubsetsignaturesallsigs"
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

    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("noparam", attributes, OfficeMsoSignatureSubsetType.Id, IntegerType.Id) : End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Zero is a real constant value here, not a missing result: resolved is still set to
            ' True and the Result is returned as usual.
            Dim r As Result = IntegerType.Result(0) : accessor.result = r : accessor.resolved = True : Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' The value 1 from this last resolver completes the set 0 through 4, with no duplicates among the
''' five.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSignatureSubsetSignaturesNonVisibleResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(128) : _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoSignatureSubsetSignaturesNonVisible"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSignatureSubsetType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msosignaturesubset.msosignaturesubsetsignaturesnonvisible"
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

    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("noparam", attributes, OfficeMsoSignatureSubsetType.Id, IntegerType.Id) : End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns 1 for any zero-parameter access, and the accessor holds the same Result
            ' afterwards.
            Dim r As Result = IntegerType.Result(1) : accessor.result = r : accessor.resolved = True : Return accessor.result
        End Function
    End Class
End Class
