' Gives scripts access to the Size property on two Excel subjects, fonts and shadow formats,
' through one nested action each. InitializeMetadata registers both, and the action whose
' CanHandle matches the previous step's type id handles the step. The font action writes the
' unquoted script value as text and reads back a generic object. The shadow-format action writes
' and reads a Double. Both keep the subject as the result after a write.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SizeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()


        Dim action_font_size = New action_font_size(0)

        _actions.Add(action_font_size)


        Dim action_shadowformat_size = New action_shadowformat_size(0)

        _actions.Add(action_shadowformat_size)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Size"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject ids are comma-joined in registration order: font first, then shadow format.
            Return ExcelFontType.Id & "," & ExcelShadowFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' ObjectType is the font action's result type, and DoubleType is the shadow-format
            ' action's.
            Return ObjectType.Id & "," & DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.size"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "size"
        End Get
    End Property


    Public Class action_font_size
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            MyBase.New("font", attributes, ExcelFontType.Id, ObjectType.Id)

        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            ' Only a font subject is accepted by this action; shadow formats go to the second one.
            If (accessor.prev.result.TypeId = ExcelFontType.Id) Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object


            If accessor.isSettingValue Then


                ' Font sizes are taken from AnyVal and passed through UndoubleQuotes into a String
                ' before assignment, unlike the shadow-format action below.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim this = accessor.prev.result.Obj

                this.Size = value

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else


                Dim this = accessor.prev.result.Obj

                Dim result_raw = this.Size
                ' The read is wrapped as ObjectType, so the result's type id does not mark it as
                ' numeric.
                accessor.result = ObjectType.Result(result_raw)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function


    End Class ' action_font_size

    Public Class action_shadowformat_size
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            MyBase.New("shadowformat", attributes, ExcelShadowFormatType.Id, DoubleType.Id)

        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            If (accessor.prev.result.TypeId = ExcelShadowFormatType.Id) Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object


            If accessor.isSettingValue Then


                ' The Double is assigned as such.
                Dim value As Double = accessor.value.DoubleVal
                Dim this = accessor.prev.result.Obj

                this.Size = value

                ' Returning the shadow format, not the size, lets the chain continue on the same
                ' subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else


                Dim this = accessor.prev.result.Obj

                Dim result_raw = this.Size
                ' Reads are wrapped as DoubleType, matching the result type given to the base
                ' constructor.
                accessor.result = DoubleType.Result(result_raw)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function


    End Class ' action_shadowformat_size

End Class ' SizeResovler
