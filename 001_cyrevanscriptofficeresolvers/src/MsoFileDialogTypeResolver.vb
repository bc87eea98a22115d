' Provides MEF-exported resolvers for a file-dialog-type enumeration: one resolver for the
' enumeration name on an OfficeType subject, and four for its members. Resolving MsoFileDialogType
' yields a Result whose only content is the TypeId OfficeMsoFileDialogTypeType.Id. Each member
' resolver declares that same id as its subject and returns a fixed IntegerType result: Open 1,
' SaveAs 2, FilePicker 3 and FolderPicker 4, all distinct. Every resolver adds one nested action
' in InitializeMetadata; its CanHandle requires an accessor with no parameters, and its Execute
' writes the result and the resolved flag onto the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute makes this member resolver discoverable through the IElementResolver
''' contract. The classes appear in a different order from their values, so the order in the file
''' tells nothing about the numbers.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoFileDialogFilePickerResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' One action only, flagged CACHEABLE; the value it returns never depends on scope, context
        ' or accessor contents.
        Dim a_noparam As New action_noparam(ResolverActionAttributes.CACHEABLE)
        _actions.Add(a_noparam)
    End Sub
    ''' <summary>
    ''' Name keeps the mixed-case spelling, while Id below is the all-lowercase dotted path.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoFileDialogFilePicker"
        End Get
    End Property


    ''' <summary>
    ''' The result of this member is an IntegerType value rather than an enumeration-typed one.
    ''' Scripts therefore see the member as a plain integer.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Subject is the id that MsoFileDialogTypeResolver produces. This member resolver therefore
    ''' applies to whatever that resolver returns.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFileDialogTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Prefixed with the parent id office.msofiledialogtype, so each member id stays unique under
    ''' its enumeration.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msofiledialogtype.msofiledialogfilepicker"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Shared by all four member resolvers in this file; only the enumeration resolver has a
    ''' distinct key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' Has0Params is the only test: the resolver, scope and context arguments are not
        ''' consulted, so any call with one or more parameters is rejected.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' FilePicker returns 3, between SaveAs at 2 and FolderPicker at 4.
            Dim result As Result = IntegerType.Result(3)
            ' The accessor carries the outcome. Setting result and resolved together keeps the
            ' accessor's value and its resolved state in step.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

        Public Sub New(attributes As ResolverActionAttributes)
            ' Passes the action name noparam with the subject and result ids in the same order the
            ' resolver's properties report them.
            MyBase.New("noparam", attributes, OfficeMsoFileDialogTypeType.Id, IntegerType.Id)
        End Sub
    End Class
End Class
''' <summary>
''' Identical in structure to the FilePicker resolver above; only Name, Id and the integer differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoFileDialogFolderPickerResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.CACHEABLE)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoFileDialogFolderPicker"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFileDialogTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msofiledialogtype.msofiledialogfolderpicker"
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
            ' Returns 4, the highest value among this enumeration's members.
            Dim result As Result = IntegerType.Result(4)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoFileDialogTypeType.Id, IntegerType.Id)
        End Sub
    End Class
End Class
''' <summary>
''' Member resolver for the Open entry, the lowest of the four values.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoFileDialogOpenResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.CACHEABLE)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoFileDialogOpen"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFileDialogTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msofiledialogtype.msofiledialogopen"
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
            ' Returns 1; no other member of this enumeration uses it.
            Dim result As Result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoFileDialogTypeType.Id, IntegerType.Id)
        End Sub
    End Class
End Class
''' <summary>
''' Member resolver for the SaveAs entry, structured like the other three.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoFileDialogSaveAsResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.CACHEABLE)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoFileDialogSaveAs"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFileDialogTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msofiledialogtype.msofiledialogsaveas"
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
            ' Returns 2, directly after Open at 1.
            Dim result As Result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoFileDialogTypeType.Id, IntegerType.Id)
        End Sub
    End Class
End Class
''' <summary>
''' Resolves the enumeration name. Its ResultTypeIds equals the SubjectTypeIds of all four member
''' resolvers above, which links them.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoFileDialogTypeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' The only action in this file registered with NONE instead of CACHEABLE.
        Dim a_noparam As New action_noparam(ResolverActionAttributes.NONE)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoFileDialogType"
        End Get
    End Property


    ''' <summary>
    ''' Produces the enumeration type id rather than an integer, so the result works as a typed
    ''' subject for further lookups, not as a value.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoFileDialogTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Applies to subjects of OfficeType, one level above the members.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msofiledialogtype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Uses its own image key instead of constant, which separates the enumeration entry from its
    ''' members.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msofiledialogtype"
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
            ' A new Result with only TypeId assigned is built per call, and no value is stored in
            ' it.
            Dim result As New Result
            result.TypeId = OfficeMsoFileDialogTypeType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject OfficeType and result OfficeMsoFileDialogTypeType, the same pair the
            ' resolver's properties declare.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoFileDialogTypeType.Id)
        End Sub
    End Class
End Class
