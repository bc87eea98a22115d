' Makes the script constant xlImmediatePane evaluate to the integer 12. The outer class holds the
' name, the id, the subject and result type ids and the image key. A single nested action performs
' resolution. It checks that the access has no parameters, then writes the integer onto the
' accessor, sets resolved and returns the value it wrote, so repeated evaluations give the same
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.excel
Imports cyrevan.script.common

''' <summary>
''' Exported under IElementResolver so that MEF composition can discover the class.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlImmediatePaneResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the sole action in the inherited _actions collection; there is no parameterised
    ''' form.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Functional)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlImmediatePane"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return _
                IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return _
                ExcelConstantsType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared id made of "excel.constants." and the lowercased Name, "xlimmediatepane"; TypeId
    ''' hands back the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants.xlimmediatepane"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, _
                       IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, _
                                            scope As Scope, _
                                            context As ElementContext, _
                                            accessor As ElementAccessor) _
                                     As Boolean

            ' True only when the access has zero parameters; otherwise False.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, _
                                          scope As Scope, _
                                          context As ElementContext, _
                                          accessor As ElementAccessor) _
                                     As Object

            ' Fixed at 12 and wrapped by IntegerType.Result to agree with the IntegerType.Id given
            ' as the result type; it is returned from the accessor after assignment.
            Dim result = IntegerType.Result(12)

            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
