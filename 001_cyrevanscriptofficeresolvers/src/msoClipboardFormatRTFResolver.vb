Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export as IElementResolver lets composition discover this resolver instead of it being
''' constructed directly.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoClipboardFormatRTFResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registers one action flagged as a property, so the constant is read through the
        ' parameterless form that action_noparam handles.
        Dim action1_noparam As action_noparam = New action_noparam(ResolverActionAttributes.PROPERTY)
        _actions.Add(action1_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoClipboardFormatRTF"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Ties the constant to the clipboard-format type; action_noparam passes the same subject id to
    ''' its base, so the two must change together.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoClipboardFormatType.Id
        End Get
    End Property

    ''' <summary>
    ''' The shared Id lets callers name this resolver's type without an instance, and TypeId returns
    ''' the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoclipboardformat.msoclipboardformatrtf"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoClipboardFormatType.Id, IntegerType.Id)

        End Sub

        ''' <summary>
        ''' Accepts the access only when it has zero parameters; any access with arguments returns
        ''' False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Always yields the integer 3, whatever the scope or context. The result is stored on
            ' the accessor and marked resolved before it is returned.
            Dim result As Result = IntegerType.Result(3)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
