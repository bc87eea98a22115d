' Exports resolvers for a file-dialog-view enumeration: MsoFileDialogViewResolver for the
' enumeration name, and seven member resolvers for its entries. The enumeration resolver takes an
' OfficeType subject and returns a Result carrying only the TypeId OfficeMsoFileDialogViewType.Id.
' Each member resolver declares that id as its subject and returns a fixed IntegerType value: List
' 1, Details 2, Properties 3, Preview 4, Thumbnail 5, LargeIcons 6 and SmallIcons 7, so the values
' run 1 to 7 without gaps or repeats. Every resolver registers one nested action in
' InitializeMetadata. That action's CanHandle admits only parameterless accessors, and its Execute
' puts the result on the accessor and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Export under IElementResolver makes this member resolver available to any composition container
''' that imports that contract. The class order in this file differs from the value order, and the
''' enumeration resolver sits between the members.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoFileDialogViewDetailsResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' A single CACHEABLE action; its output is a literal and does not vary with scope, context
        ' or accessor.
        Dim a_noparam As New action_noparam(ResolverActionAttributes.CACHEABLE)
        _actions.Add(a_noparam)
    End Sub
    ''' <summary>
    ''' Name is the mixed-case form; the matching Id below is the lowercase dotted path under
    ''' office.msofiledialogview.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoFileDialogViewDetails"
        End Get
    End Property


    ''' <summary>
    ''' Members resolve to plain IntegerType values, not to the enumeration type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Subject is the TypeId that MsoFileDialogViewResolver places on its Result. This member
    ''' therefore applies to the value that resolver returns.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFileDialogViewType.Id
        End Get
    End Property

    ''' <summary>
    ''' Id is Shared and read back through TypeId; keeping both tied to this one string means there
    ''' is a single place to change the identifier.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msofiledialogview.msofiledialogviewdetails"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The image key constant is common to all seven member resolvers here.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' Only the parameter count is checked; the resolver, scope and context arguments are not
        ''' used. An accessor with any parameters is left for other actions.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Details returns 2, after List at 1 and before Properties at 3.
            Dim result As Result = IntegerType.Result(2)
            ' Assigns the result and sets resolved on the accessor, then returns accessor.result
            ' instead of the local, so the returned object is the one stored.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject and result ids are given in the same order as SubjectTypeIds and
            ' ResultTypeIds report them; keep the two in agreement when editing.
            MyBase.New("noparam", attributes, OfficeMsoFileDialogViewType.Id, IntegerType.Id)
        End Sub
    End Class
End Class
''' <summary>
''' Same pattern as the Details resolver; it differs only in Name, Id and the returned integer.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoFileDialogViewLargeIconsResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.CACHEABLE)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoFileDialogViewLargeIcons"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFileDialogViewType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msofiledialogview.msofiledialogviewlargeicons"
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

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' LargeIcons returns 6, the second highest value, just below SmallIcons at 7.
            Dim result As Result = IntegerType.Result(6)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoFileDialogViewType.Id, IntegerType.Id)
        End Sub
    End Class
End Class
''' <summary>
''' Member resolver for the List entry.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoFileDialogViewListResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.CACHEABLE)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoFileDialogViewList"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFileDialogViewType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msofiledialogview.msofiledialogviewlist"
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

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 1, the lowest value in this enumeration.
            Dim result As Result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoFileDialogViewType.Id, IntegerType.Id)
        End Sub
    End Class
End Class
''' <summary>
''' Member resolver for the Preview entry.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoFileDialogViewPreviewResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.CACHEABLE)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoFileDialogViewPreview"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFileDialogViewType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msofiledialogview.msofiledialogviewpreview"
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

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Preview returns 4, between Properties at 3 and Thumbnail at 5.
            Dim result As Result = IntegerType.Result(4)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoFileDialogViewType.Id, IntegerType.Id)
        End Sub
    End Class
End Class
''' <summary>
''' Member resolver for the Properties entry.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoFileDialogViewPropertiesResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.CACHEABLE)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoFileDialogViewProperties"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFileDialogViewType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msofiledialogview.msofiledialogviewproperties"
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

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Properties returns 3; with Details at 2 and Preview at 4, no neighbouring value is
            ' reused.
            Dim result As Result = IntegerType.Result(3)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoFileDialogViewType.Id, IntegerType.Id)
        End Sub
    End Class
End Class
''' <summary>
''' Resolves the enumeration name. Its result type id is the subject type id of all seven member
''' resolvers in this file, which ties the enumeration to its entries.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoFileDialogViewResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Uses NONE, unlike the CACHEABLE flag on every member action in this file.
        Dim a_noparam As New action_noparam(ResolverActionAttributes.NONE)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoFileDialogView"
        End Get
    End Property


    ''' <summary>
    ''' Returns the enumeration's own type id rather than IntegerType, so its Result serves as a
    ''' typed subject instead of a value.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoFileDialogViewType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is OfficeType, the same parent the other enumeration resolvers in this project
    ''' use.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msofiledialogview"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' A dedicated image key distinguishes the enumeration entry from its constant members.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msofiledialogview"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Each call creates a new Result and sets only its TypeId; no numeric value is
            ' attached.
            Dim result As New Result
            result.TypeId = OfficeMsoFileDialogViewType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

        Public Sub New(attributes As ResolverActionAttributes)
            ' OfficeType in and OfficeMsoFileDialogViewType out, matching this resolver's
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoFileDialogViewType.Id)
        End Sub
    End Class
End Class
''' <summary>
''' Member resolver for the SmallIcons entry. It appears after the enumeration resolver in the file,
''' though it belongs to the same enumeration.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoFileDialogViewSmallIconsResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.CACHEABLE)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoFileDialogViewSmallIcons"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFileDialogViewType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msofiledialogview.msofiledialogviewsmallicons"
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

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 7, the highest value in this enumeration.
            Dim result As Result = IntegerType.Result(7)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoFileDialogViewType.Id, IntegerType.Id)
        End Sub
    End Class
End Class
''' <summary>
''' Member resolver for the Thumbnail entry, the last class in the file.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoFileDialogViewThumbnailResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.CACHEABLE)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoFileDialogViewThumbnail"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFileDialogViewType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msofiledialogview.msofiledialogviewthumbnail"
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

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Thumbnail returns 5, filling the gap between Preview at 4 and LargeIcons at 6.
            Dim result As Result = IntegerType.Result(5)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoFileDialogViewType.Id, IntegerType.Id)
        End Sub
    End Class
End Class
