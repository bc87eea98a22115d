' Publishes, through a MEF export as IElementResolver, the element that names the XlMarkerStyle
' type when it is read on an Excel subject. Its single action accepts only a zero-argument access
' and resolves it to a Result tagged with ExcelXlMarkerStyleType.Id. That id is the subject type
' id declared by each xlMarkerStyle constant resolver in this document.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
public Class XlMarkerStyleResolver
	Inherits AbstractExcelResolver
	
	Protected Overrides Sub InitializeMetadata()
		' Uses the None attribute, unlike the marker-style constants, which pass ConstantResult.
		Dim a1 = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(a1) 
	End Sub
	
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids given here repeat SubjectTypeIds and ResultTypeIds below
            ' and must be changed together with them.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlMarkerStyleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any parameters make the action decline the access.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Only the type id is set, so the result stands for the type and holds no integer
            ' value.
            Dim typeResult = New Result()
            typeResult.TypeId = ExcelXlMarkerStyleType.Id
            ' The result is stored on the accessor and flagged resolved, and that same object is
            ' then returned.
            accessor.result = typeResult
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlMarkerStyle"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlMarkerStyleType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' This id is the prefix of each constant id under this type, for example
            ' "excel.xlmarkerstyle.xlmarkerstylecircle".
            Return "excel.xlmarkerstyle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlmarkerstyle"
        End Get
    End Property

End Class
