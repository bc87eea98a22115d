' Supplies two constant elements whose subject is the MsoFileDialogView type, each exported to MEF
' as an IElementResolver. msoFileDialogViewTiles resolves to 9 and msoFileDialogViewWebView to 8.
' Each registers one IsStatic, IsPure action whose CanHandle accepts only accessors without
' parameters. That action's Execute stores a new integer Result on the accessor, marks it resolved
' and returns it.
Imports System.ComponentModel.Composition
Imports System.ComponentModel.Composition.Hosting
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoFileDialogViewTilesResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' A single action, with both flags set by Or.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim a1 As New action_noparam(ResolverActionAttributes.IsStatic Or ResolverActionAttributes.IsPure)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoFileDialogViewTiles"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Both resolvers here use the MsoFileDialogView type as subject and integer as result; the
    ''' action constructor repeats these ids, so they must change together.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFileDialogViewType.Id
        End Get
    End Property

    ''' <summary>
    ''' Built from office.msofiledialogview, a dot and the lower-cased element name; TypeId hands
    ''' back this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msofiledialogview.msofiledialogviewtiles"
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
            MyBase.New("noparam", attributes, OfficeMsoFileDialogViewType.Id,
                cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Any accessor carrying parameters gets False; Execute relies on this and does not check
        ''' again.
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

            ' Yields 9, one above msoFileDialogViewWebView; a new Result is made for each call.
            Dim o As Result = cyrevan.script.common.IntegerType.Result(9)
            accessor.result = o
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class

''' <summary>
''' Same layout as the tiles resolver, differing in name, id and value.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoFileDialogViewWebViewResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim a1 As New action_noparam(ResolverActionAttributes.IsStatic Or ResolverActionAttributes.IsPure)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoFileDialogViewWebView"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFileDialogViewType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msofiledialogview.msofiledialogviewwebview"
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
            MyBase.New("noparam", attributes, OfficeMsoFileDialogViewType.Id,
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

            ' Yields 8; the result object is written to accessor.result first, and that stored
            ' object is returned after resolved is set to True.
            Dim o As Result = cyrevan.script.common.IntegerType.Result(8)
            accessor.result = o
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
