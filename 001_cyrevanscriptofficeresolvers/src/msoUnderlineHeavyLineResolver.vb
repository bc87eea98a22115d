' Supplies the integer constant 4 as a script element on Office text underline type subjects. Its
' single registered action handles only parameterless accesses. When run, it wraps the integer in
' a Result, assigns it to the accessor, sets the resolved flag and returns the same Result. The
' remaining members only describe the constant.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF composition finds this resolver through the IElementResolver export.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoUnderlineHeavyLineResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act0 = New action_noparam(ResolverActionAttributes.ALL)
        _actions.Add(act0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' This is the script-facing name; Id uses a lower-case form of it under the
            ' office.msotextunderlinetype prefix.
            Return "msoUnderlineHeavyLine"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoTextUnderlineTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msotextunderlinetype.msounderlineheavyline"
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

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoTextUnderlineTypeType.Id, IntegerType.Id)
        End Sub

        Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns False when the accessor carries parameters.
            If Not accessor.Has0Params Then Return False
            Return True
        End Function

        Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The literal 4 is the whole result, and no argument of Execute is read.
            Dim r As Result = IntegerType.Result(4)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
