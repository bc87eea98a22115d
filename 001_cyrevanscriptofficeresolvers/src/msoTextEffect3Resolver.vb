' Exposes msoTextEffect3 as a named integer constant that hangs off the preset text effect type,
' and it returns 2. MEF picks the class up through its Export attribute. InitializeMetadata fills
' _actions with a single zero-argument action. The engine can ask that action whether it handles a
' use and then execute it, at which point the constant is written to the accessor and flagged
' resolved.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoTextEffect3Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' The Constant attribute on the only action marks the element as a fixed value rather than
        ' a computed one.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return ("msoTextEffect3")
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return (IntegerType.Id)
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return (OfficeMsoPresetTextEffectType.Id)
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' TypeId returns this string, so the id and the type name stay the same text.
            Return ("office.msopresettexteffect.msotexteffect3")
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return (Id)
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return ("constant")
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' With an empty argument list this returns True; msoTextEffect3 followed by any
            ' argument returns False.
            If accessor.Has0Params Then
                Return (True)
            End If
            Return (False)
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As Result
            ' The value is 2, not 3. Storing it on the accessor and setting resolved tells the
            ' caller the element is done.
            result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return (accessor.result)
        End Function
    End Class
End Class
