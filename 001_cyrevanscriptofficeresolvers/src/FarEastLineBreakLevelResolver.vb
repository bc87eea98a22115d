Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute publishes this resolver to MEF composition under the IElementResolver
''' contract, so it is discovered alongside the other resolvers rather than being constructed
''' directly.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class FarEastLineBreakLevelResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Gets or sets FarEastLineBreakLevel on a ParagraphFormat2 object, chosen by
    ''' accessor.isSettingValue.
    ''' </summary>
    Public Class action_paragraphformat2_fareastlinebreaklevel
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The action accepts only a preceding result whose type id is ParagraphFormat2, and it
            ' returns False for every other subject.
            If accessor.prev.result.TypeId = OfficeParagraphFormat2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object

            Dim _fareastlinebreaklevel As String

            If accessor.isSettingValue Then
                '类型系统字段
                _fareastlinebreaklevel = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                obj = accessor.prev.result.Obj
                ' Because obj is declared as Object, this assignment is late-bound, and a missing
                ' property or a rejected value surfaces only at run time.
                obj.FarEastLineBreakLevel = _fareastlinebreaklevel
                ' After a set the subject is returned, so the chain continues on the same
                ' paragraph format.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                obj = accessor.prev.result.Obj
                Dim fareastlinebreaklevel = obj.FarEastLineBreakLevel
                ' Reads are wrapped as MsoTriState, keeping the getter in line with the
                ' declared result type id.
                accessor.result = OfficeMsoTriStateType.Result(fareastlinebreaklevel)
                accessor.resolved = True
            End If

            ' Both branches fill accessor.result before this point, so the caller gets the same
            ' value that the accessor now holds.
            Return accessor.result
        End Function

        Sub New(attributes As ResolverActionAttributes)
            ' The subject and result type ids passed here match SubjectTypeIds and ResultTypeIds
            ' on the outer resolver, which keeps the action's signature consistent with the
            ' resolver's.
            MyBase.New("paragraphformat2", attributes, OfficeParagraphFormat2Type.Id, OfficeMsoTriStateType.Id)
        End Sub
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_paragraphformat2_fareastlinebreaklevel
        ' A single action is registered, and it serves both reading and writing.
        action = New action_paragraphformat2_fareastlinebreaklevel(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FarEastLineBreakLevel"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeParagraphFormat2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoTriStateType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.fareastlinebreaklevel"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' TypeId returns the shared Id, so lookups by type and lookups on an instance resolve
            ' to the same key.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return _imageKeys
        End Get
    End Property
    Private Const _imageKeys As String = "fareastlinebreaklevel"

End Class
