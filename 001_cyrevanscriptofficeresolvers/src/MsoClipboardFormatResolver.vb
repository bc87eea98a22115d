' Exposes an MsoClipboardFormat member on an OfficeType subject that yields a Result carrying only
' the OfficeMsoClipboardFormatType id and no value. The nested action does the work: CanHandle
' accepts only access with no arguments, and Execute builds the typed Result and stores it on the
' accessor. The clipboard format constant resolvers take this same type id as their subject, so a
' value from this member is what they apply to.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute lets a composition container discover this class as an IElementResolver
''' without manual registration.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MsoClipboardFormatResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action is registered with NONE, whereas each constant resolver registers its action
        ' with PROPERTY.
        Dim action1_noparam As action_noparam = New action_noparam(ResolverActionAttributes.NONE)
        _actions.Add(action1_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoClipboardFormat"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoClipboardFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance; the constant resolvers' ids extend it,
    ''' e.g. "office.msoclipboardformat" plus ".msoclipboardformathtml".
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoclipboardformat"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msoclipboardformat"
        End Get
    End Property

    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The base constructor takes the subject type id and then the result type id, in the
            ' same pairing as SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, cyrevan.script.office.OfficeType.Id, cyrevan.script.office.OfficeMsoClipboardFormatType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' A call with any arguments gets False, so this action never matches one.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Only TypeId is set, so downstream lookups see the type but no value.
            Dim result As New Result
            result.TypeId = OfficeMsoClipboardFormatType.Id
            ' The result is stored before resolved is set, and the same object is returned, so
            ' callers can read it from either place.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
