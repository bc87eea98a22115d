' Gives scripts get and set access to the Allcaps property of an Office Font2 object. The resolver
' is exported through MEF and registers one action in InitializeMetadata. That action applies when
' the previous result is typed as Font2. Execute reads or writes the property by late binding,
' depending on whether the accessor is assigning a value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.base


<Export(GetType(IElementResolver))>
Public Class AllcapsResolver


    Inherits AbstractOfficeResolver

    Public Class action_font2_allcaps
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("font2", attributes, OfficeFont2Type.Id, OfficeMsoTriStateType.Id)


        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeFont2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            If accessor.isSettingValue Then 'setting 'font2.allcaps' value

                ' The incoming value comes from AnyVal and goes through
                ' ScriptUtils.UndoubleQuotes. It is handed to the property as is, with no
                ' conversion to the tri-state type.
                Dim pval = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim sobj As Object = accessor.prev.result.Obj
                sobj.Allcaps = pval
                ' A set yields the font object again rather than the new value, so later members
                ' in the chain still apply to the font.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else    'getting 'font2.allcaps' value
                Dim sobj As Object = accessor.prev.result.Obj

                Dim pval = sobj.Allcaps
                ' A get wraps the late-bound value as a tri-state result, the type named in
                ' ResultTypeIds.
                accessor.result = OfficeMsoTriStateType.Result(pval)
                accessor.resolved = True
            End If

            Return accessor.result

        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim action = New action_font2_allcaps(ResolverActionAttributes.None)


        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Allcaps"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeFont2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String

        Get
            Return OfficeMsoTriStateType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.allcaps"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String

        Get
            Return "allcaps"
        End Get
    End Property

End Class
