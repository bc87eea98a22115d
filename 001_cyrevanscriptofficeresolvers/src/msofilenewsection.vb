' Declares the MsoFileNewSection type step and five constants whose subject is that type, all
' exported to MEF as IElementResolver. MsoFileNewSectionResolver takes an Office subject and
' returns a Result carrying only the MsoFileNewSection type id. That id is the subject the
' constant resolvers declare, so an Office subject leads to the type and then to a constant. The
' constants resolve with no arguments to msoOpenDocument 0, msoNew 1, msoNewfromExistingFile 2,
' msoNewfromTemplate 3 and msoBottomSection 4. In every class, the nested action's CanHandle
' admits only parameterless accessors, and Execute writes the Result to the accessor, sets
' resolved and returns it.
Imports System.ComponentModel.Composition
Imports System.ComponentModel.Composition.Hosting
Imports cyrevan.script.common

''' <summary>
''' Exported with the shared IElementResolver contract, as is every class here, so the container can
''' gather it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoBottomSectionResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One action, with IsStatic and IsPure joined by Or; the type resolver further down passes
    ''' none instead.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim a1 As New action_noparam(ResolverActionAttributes.IsStatic Or ResolverActionAttributes.IsPure)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBottomSection"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the MsoFileNewSection type that MsoFileNewSectionResolver returns; the
    ''' action's base constructor names the same subject and result ids, and the two must be kept in
    ''' step.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFileNewSectionType.Id
        End Get
    End Property

    ''' <summary>
    ''' Formed from the type id office.msofilenewsection plus a dot and the lower-cased element
    ''' name; TypeId returns this same shared string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msofilenewsection.msobottomsection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' All five constants here share the image key constant, while the type step uses its own key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Carries the behaviour for msoBottomSection under the action name noparam, with subject
    ''' MsoFileNewSection and result integer.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoFileNewSectionType.Id,
                    cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' True only for an accessor with no parameters; a single argument makes it False, and
        ''' Execute does not repeat this test.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Boolean
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Object

            ' Yields 4, the highest of the five section constants; a fresh Result is created each
            ' time and stored on the accessor before resolved is set.
            Dim o As Result = cyrevan.script.common.IntegerType.Result(4)
            accessor.result = o
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class

''' <summary>
''' A type step rather than a constant: its subject is Office, its result is MsoFileNewSection, and
''' it computes no value.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MsoFileNewSectionResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' No flags, in contrast to the IsStatic Or IsPure given to each constant resolver.
        Dim a1 As New action_noparam(ResolverActionAttributes.none)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoFileNewSection"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoFileNewSectionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msofilenewsection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' An image key of its own, equal to the final segment of its id.
            Return "msofilenewsection"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result ids are the reverse of those in the constant actions: Office goes
            ' in and MsoFileNewSection comes out.
            MyBase.New("noparam", attributes, OfficeType.Id,
                OfficeMsoFileNewSectionType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Boolean
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Object

            ' Only TypeId is assigned on the new Result, so what is carried forward is the
            ' MsoFileNewSection type itself; the same object is stored on the accessor and
            ' returned.
            Dim ret As New Result
            ret.TypeId = OfficeMsoFileNewSectionType.Id
            accessor.result = ret
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class

''' <summary>
''' Constant resolver with the same structure as msoBottomSectionResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoNewfromExistingFileResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim a1 As New action_noparam(ResolverActionAttributes.IsStatic Or ResolverActionAttributes.IsPure)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoNewfromExistingFile"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFileNewSectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msofilenewsection.msonewfromexistingfile"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoFileNewSectionType.Id,
                    cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Same parameter check as the other constants: no parameters gives True, any parameter
        ''' gives False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Boolean
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Object

            ' Yields 2, one step below the 3 of msoNewfromTemplate.
            Dim o As Result = cyrevan.script.common.IntegerType.Result(2)
            accessor.result = o
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class

''' <summary>
''' Another section constant; only its name, id and integer differ from the others.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoNewfromTemplateResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim a1 As New action_noparam(ResolverActionAttributes.IsStatic Or ResolverActionAttributes.IsPure)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoNewfromTemplate"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFileNewSectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msofilenewsection.msonewfromtemplate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoFileNewSectionType.Id,
                    cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Boolean
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Object

            ' Yields 3, between msoNewfromExistingFile at 2 and msoBottomSection at 4.
            Dim o As Result = cyrevan.script.common.IntegerType.Result(3)
            accessor.result = o
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class

''' <summary>
''' Constant resolver for msoNew with the same single IsStatic, IsPure action.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoNewResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim a1 As New action_noparam(ResolverActionAttributes.IsStatic Or ResolverActionAttributes.IsPure)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoNew"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFileNewSectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msofilenewsection.msonew"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoFileNewSectionType.Id,
                    cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Boolean
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Object

            ' Yields 1; the result is written to accessor.result and that stored object is what
            ' the method returns.
            Dim o As Result = cyrevan.script.common.IntegerType.Result(1)
            accessor.result = o
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class

''' <summary>
''' Last section constant, built the same way as the four before it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoOpenDocumentResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim a1 As New action_noparam(ResolverActionAttributes.IsStatic Or ResolverActionAttributes.IsPure)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoOpenDocument"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFileNewSectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msofilenewsection.msoopendocument"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoFileNewSectionType.Id,
                    cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Boolean
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Object

            ' Yields 0, the lowest; together the five section constants cover 0 through 4 with no
            ' gaps and no duplicates.
            Dim o As Result = cyrevan.script.common.IntegerType.Result(0)
            accessor.result = o
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
