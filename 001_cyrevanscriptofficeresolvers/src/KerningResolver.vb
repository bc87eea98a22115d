' Exposes a font's Kerning value to the script engine as a double that scripts can read and
' assign. The class is exported through MEF as an IElementResolver. InitializeMetadata registers
' one action into the inherited _actions list. When a script step follows a Font2 result, the
' action's CanHandle accepts it by checking that result's type id. Execute then reads or assigns
' Kerning, depending on whether the accessor carries a value to set.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.types

''' <summary>
''' Get Font2 Kerning
''' </summary>
<Export(GetType(IElementResolver))>
Public Class KerningResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        'font2
        '[kerning]
        Dim action_font2_kerning _
            = New action_font2_kerning(ResolverActionAttributes.None)
        ' Registered with ResolverActionAttributes.None and no parameters, so the action works as
        ' a plain property access.
        _actions.Add(action_font2_kerning)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Kerning"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeFont2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.kerning"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "kerning"
        End Get
    End Property

    Public Class action_font2_kerning
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Binds the action name to the Font2 subject type and the Double result type, matching
            ' SubjectTypeIds and ResultTypeIds above.
            MyBase.New("font2", attributes, OfficeFont2Type.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
            ByVal scope As Scope, ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) _
            As Boolean

            ' Only the type id of the preceding step's result decides; the resolver, scope and
            ' context arguments are not consulted.
            If accessor.prev.result.TypeId = OfficeFont2Type.Id Then Return True
            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
            ByVal scope As Scope, ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            ' On assignment the step's result stays the Font2 subject rather than the number, so
            ' setting kerning to 0.5 resolves to the font, not to 0.5.
            If accessor.isSettingValue Then
                Dim value = accessor.value.DoubleVal
                Dim subject = accessor.prev.result.Obj
                subject.Kerning = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim res = subject.Kerning
                ' Reading wraps the raw Kerning value in a Double result and marks the accessor
                ' resolved.
                accessor.result = DoubleType.Result(res)
                accessor.resolved = True
            End If

            Return accessor.result

        End Function

    End Class

End Class
