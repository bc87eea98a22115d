' Declares result-type descriptors, one per office object kind, each exported through MEF under
' the IResultType contract so a composition container can discover all of them without a hand-kept
' list. Every descriptor pairs a lowercase id of the form "office.<kind>" with a display name and
' flags itself as either an enum type or a reference type. Each also offers a shared Result
' factory that wraps a raw object and stamps that id onto it. Script code tags a value by calling
' the matching factory, and the stamped TypeId then ties the value back to its descriptor. Type
' matching is left entirely to AbstractOfficeResultType, because every IsTypeFor override here
' only forwards to it.
Imports cyrevan.script.office.resolvers
Imports cyrevan.script.common

Namespace Global.cyrevan.script.office
    ''' <summary>
    ''' Enum-type descriptor for certificate-detail values. The Export attribute registers it under
    ''' the IResultType contract, so a container composing IResultType parts finds it with no other
    ''' registration; without the attribute the class would still compile but would not be among the
    ''' exported parts.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeCertificateDetailType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        ''' <summary>
        ''' Reads the shared Id instead of repeating the literal, so the instance and static
        ''' identifiers cannot drift apart; edit the string only in Id.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        ''' <summary>
        ''' True here, while IsReferenceType is left to the base class; this pairing is what sets
        ''' the enum descriptors apart from the reference descriptors further down.
        ''' </summary>
        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property
        ''' <summary>
        ''' Shared so code can tag a value without first holding a descriptor instance. Each class
        ''' in this file returns a different string here, and the common "office." prefix groups
        ''' them.
        ''' </summary>
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.certificatedetail"
            End Get
        End Property
        ''' <summary>
        ''' Display label that keeps the mixed-case kind name; Result stamps Id, not Name, onto
        ''' values, so editing Name does not change how results are tagged.
        ''' </summary>
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office CertificateDetail"
            End Get
        End Property
        ''' <summary>
        ''' In VB the function name doubles as the return variable, so the first line fixes the
        ''' object that is returned and the second line changes a property on that same object. Enum
        ''' descriptors call the two-argument constructor with Nothing first and the raw value
        ''' second.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(Nothing, o)
            ' Worked case: Result(x) on this class returns a Result built over x whose TypeId
            ' reads "office.certificatedetail".
            Result.TypeId = Id
        End Function
        ''' <summary>
        ''' Pure delegation: which objects belong to this descriptor is decided wholly in
        ''' AbstractOfficeResultType, so a change to matching has to be made there, not in this
        ''' override.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Enum-type descriptor for certificate verification outcomes. It has the same shape as the
    ''' certificate-detail descriptor above and is exported under the same contract.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeCertificateVerificationResultsType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        ''' <summary>
        ''' Marks values of this kind as enumeration values; the reference flag stays whatever the
        ''' base reports.
        ''' </summary>
        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                ' Lowercase and dotted like every other id here; this is the value later read back
                ' through TypeId.
                Return "office.certificateverificationresults"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office CertificateVerificationResults"
            End Get
        End Property
        ''' <summary>
        ''' Follows the enum pattern, with Nothing in the first constructor slot and o in the
        ''' second, then sets TypeId to "office.certificateverificationresults". Nothing here
        ''' inspects o itself.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(Nothing, o)
            Result.TypeId = Id
        End Function
        ''' <summary>
        ''' Forwards unchanged to the base test.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference-type descriptor for the add-in collection. It pairs with OfficeCOMAddInType, whose
    ''' id differs only by the trailing "s", so code that compares ids must compare whole strings
    ''' rather than prefixes.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeCOMAddInsType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        ''' <summary>
        ''' Overrides IsReferenceType instead of IsEnumType and leaves the enum flag to the base;
        ''' every non-enum descriptor below uses this same split.
        ''' </summary>
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.comaddins"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office COMAddIns"
            End Get
        End Property
        ''' <summary>
        ''' Reference descriptors use the one-argument constructor, which takes only the wrapped
        ''' object, and then stamp the id. For example, Result(coll) yields a Result over coll with
        ''' TypeId "office.comaddins".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        ''' <summary>
        ''' No filtering beyond what the base class applies.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for a single add-in, the item counterpart of the collection descriptor
    ''' just above.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeCOMAddInType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                ' "office.comaddin" is a leading substring of "office.comaddins", so a prefix test
                ' cannot tell the two apart; only full equality separates them.
                Return "office.comaddin"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office COMAddIn"
            End Get
        End Property
        ''' <summary>
        ''' Same one-argument wrap as the collection; the only difference in output is the stamped
        ''' id, "office.comaddin".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for command bar buttons, one of a family whose ids all begin with
    ''' "office.commandbar".
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeCommandBarButtonType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                ' Because five other ids in this file also begin with "office.commandbar", any
                ' lookup keyed on TypeId has to match the entire string.
                Return "office.commandbarbutton"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office CommandBarButton"
            End Get
        End Property
        ''' <summary>
        ''' Wraps o and tags it "office.commandbarbutton" without testing whether o is a button;
        ''' IsTypeFor is the separate member that tests an object.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for command bar combo boxes. It is identical in structure to the button
    ''' descriptor, with only Id and Name changed.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeCommandBarComboBoxType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.commandbarcombobox"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office CommandBarComboBox"
            End Get
        End Property
        ''' <summary>
        ''' Result(box) returns a Result over box whose TypeId is "office.commandbarcombobox"; the
        ''' id is set after construction, so it replaces whatever TypeId the constructor left.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for the command bar control collection; the single-control descriptor
    ''' follows directly.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeCommandBarControlsType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                ' Differs from the next class's id, "office.commandbarcontrol", only by a final
                ' "s".
                Return "office.commandbarcontrols"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office CommandBarControls"
            End Get
        End Property
        ''' <summary>
        ''' One-argument construction, then the collection id is stamped onto the result.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for a single command bar control.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeCommandBarControlType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.commandbarcontrol"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office CommandBarControl"
            End Get
        End Property
        ''' <summary>
        ''' Worked case: Result(ctl) gives a Result over ctl tagged "office.commandbarcontrol", not
        ''' the plural form used by the class above.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for command bar popups, another member of the "office.commandbar" id
    ''' family.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeCommandBarPopupType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.commandbarpopup"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office CommandBarPopup"
            End Get
        End Property
        ''' <summary>
        ''' Wraps o and stamps "office.commandbarpopup".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for the command bar collection.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeCommandBarsType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                ' Shares everything but the final "s" with "office.commandbar" in the next class.
                Return "office.commandbars"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office CommandBars"
            End Get
        End Property
        ''' <summary>
        ''' Tags the wrapped collection "office.commandbars".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for a single command bar; its id, "office.commandbar", is also the
    ''' leading part of the button, combo box, controls, control, popup and bars ids.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeCommandBarType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.commandbar"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office CommandBar"
            End Get
        End Property
        ''' <summary>
        ''' Result(bar) returns a Result over bar tagged exactly "office.commandbar".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Enum-type descriptor for content verification outcomes. It switches back to IsEnumType and
    ''' to the two-argument constructor used by the certificate descriptors.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeContentVerificationResultsType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.contentverificationresults"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office ContentVerificationResults"
            End Get
        End Property
        ''' <summary>
        ''' Nothing goes in the first constructor slot and o in the second, as in the other enum
        ''' descriptors; TypeId becomes "office.contentverificationresults".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(Nothing, o)
            Result.TypeId = Id
        End Function
        ''' <summary>
        ''' Delegates; the base decides whether obj fits.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for custom task panes, with no collection counterpart among the classes
    ''' here.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeCustomTaskPaneType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.customtaskpane"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office CustomTaskPane"
            End Get
        End Property
        ''' <summary>
        ''' Wraps o and stamps "office.customtaskpane".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for the custom XML node collection, the first of several collection and
    ''' item pairs for custom XML objects.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeCustomXMLNodesType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.customxmlnodes"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office CustomXMLNodes"
            End Get
        End Property
        ''' <summary>
        ''' Tags the wrapped collection "office.customxmlnodes".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for a single custom XML node.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeCustomXMLNodeType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.customxmlnode"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office CustomXMLNode"
            End Get
        End Property
        ''' <summary>
        ''' Result(node) gives TypeId "office.customxmlnode", one letter shorter than the
        ''' collection's id.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for the custom XML part collection.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeCustomXMLPartsType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.customxmlparts"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office CustomXMLParts"
            End Get
        End Property
        ''' <summary>
        ''' One-argument wrap, stamped "office.customxmlparts".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for a single custom XML part.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeCustomXMLPartType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.customxmlpart"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office CustomXMLPart"
            End Get
        End Property
        ''' <summary>
        ''' Stamps "office.customxmlpart".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for the custom XML prefix mapping collection.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeCustomXMLPrefixMappingsType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.customxmlprefixmappings"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office CustomXMLPrefixMappings"
            End Get
        End Property
        ''' <summary>
        ''' Wraps o and stamps "office.customxmlprefixmappings".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for a single prefix mapping.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeCustomXMLPrefixMappingType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.customxmlprefixmapping"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office CustomXMLPrefixMapping"
            End Get
        End Property
        ''' <summary>
        ''' Stamps "office.customxmlprefixmapping"; only the missing final "s" separates it from the
        ''' collection id.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for the custom XML schema collection. Unlike most pairs here, its id
    ''' ends in "collection" rather than a plural "s".
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeCustomXMLSchemaCollectionType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.customxmlschemacollection"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office CustomXMLSchemaCollection"
            End Get
        End Property
        ''' <summary>
        ''' Stamps "office.customxmlschemacollection".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for a single custom XML schema.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeCustomXMLSchemaType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                ' This is a leading substring of "office.customxmlschemacollection", so prefix
                ' matching would confuse the two ids.
                Return "office.customxmlschema"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office CustomXMLSchema"
            End Get
        End Property
        ''' <summary>
        ''' Result(schema) yields a Result tagged "office.customxmlschema".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for the custom XML validation error collection.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeCustomXMLValidationErrorsType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.customxmlvalidationerrors"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office CustomXMLValidationErrors"
            End Get
        End Property
        ''' <summary>
        ''' Stamps "office.customxmlvalidationerrors".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for a single validation error.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeCustomXMLValidationErrorType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.customxmlvalidationerror"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office CustomXMLValidationError"
            End Get
        End Property
        ''' <summary>
        ''' Stamps "office.customxmlvalidationerror".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for the document inspector collection.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeDocumentInspectorsType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.documentinspectors"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office DocumentInspectors"
            End Get
        End Property
        ''' <summary>
        ''' One-argument wrap tagged "office.documentinspectors".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for a single document inspector.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeDocumentInspectorType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.documentinspector"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office DocumentInspector"
            End Get
        End Property
        ''' <summary>
        ''' Stamps "office.documentinspector".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for the document library version collection.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeDocumentLibraryVersionsType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.documentlibraryversions"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office DocumentLibraryVersions"
            End Get
        End Property
        ''' <summary>
        ''' Stamps "office.documentlibraryversions".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for a single document library version.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeDocumentLibraryVersionType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.documentlibraryversion"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office DocumentLibraryVersion"
            End Get
        End Property
        ''' <summary>
        ''' Stamps "office.documentlibraryversion".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for the document property collection.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeDocumentPropertiesType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                ' The plural here ends in "ies", so this id and "office.documentproperty" part
                ' ways before their last letters, unlike the simple "s" pairs elsewhere in this
                ' file.
                Return "office.documentproperties"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office DocumentProperties"
            End Get
        End Property
        ''' <summary>
        ''' Wraps o and stamps "office.documentproperties".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for a single document property.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeDocumentPropertyType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.documentproperty"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office DocumentProperty"
            End Get
        End Property
        ''' <summary>
        ''' Result(prop) returns a Result over prop tagged "office.documentproperty".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Enum-type descriptor for encryption cipher modes, built like the other enum descriptors.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeEncryptionCipherModeType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.encryptionciphermode"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office EncryptionCipherMode"
            End Get
        End Property
        ''' <summary>
        ''' Two-argument construction with Nothing first, then TypeId "office.encryptionciphermode".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(Nothing, o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Enum-type descriptor for encryption provider details. The descriptor after it shares the
    ''' "encryptionprovider" stem but is a reference type and uses the other constructor, so similar
    ''' ids do not imply the same kind.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeEncryptionProviderDetailType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.encryptionproviderdetail"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office EncryptionProviderDetail"
            End Get
        End Property
        ''' <summary>
        ''' Stamps "office.encryptionproviderdetail" after the enum-style construction.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(Nothing, o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for encryption providers.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeEncryptionProviderType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.encryptionprovider"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office EncryptionProvider"
            End Get
        End Property
        ''' <summary>
        ''' One-argument wrap tagged "office.encryptionprovider", which is a leading substring of
        ''' the detail id above.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for the file dialog filter collection.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeFileDialogFiltersType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.filedialogfilters"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office FileDialogFilters"
            End Get
        End Property
        ''' <summary>
        ''' Stamps "office.filedialogfilters".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
    ''' <summary>
    ''' Reference descriptor for a single file dialog filter, the last of the exported descriptors.
    ''' </summary>
    <System.ComponentModel.Composition.Export(GetType(IResultType))> _
    Public Class OfficeFileDialogFilterType
        Inherits cyrevan.script.office.AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.filedialogfilter"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office FileDialogFilter"
            End Get
        End Property
        ''' <summary>
        ''' Result(f) yields a Result over f whose TypeId is "office.filedialogfilter".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As cyrevan.script.common.Result
            Result = New Result(o)
            Result.TypeId = Id
        End Function
        ''' <summary>
        ''' Delegates unchanged to AbstractOfficeResultType.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
End Namespace
