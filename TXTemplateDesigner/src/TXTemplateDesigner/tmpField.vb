' Holds the settings of one template field as plain properties, each only reading and writing its
' private backing field with no validation. The Category and Description attributes let a
' PropertyGrid group the properties under "Field Properties" and "Field Style" and show help text
' for them. Until they are set, the strings are Nothing, the Booleans are False and the colors are
' Color.Empty.
Option Strict On
Imports System.ComponentModel

Namespace TXTemplateDesigner
Public Class tmpField

	<CategoryAttribute("Field Properties"), DescriptionAttribute("The text that is displayed in the document.")> Public Property Text() As String
		Get
			Return m_Text
		End Get
		Set(ByVal Value As String)
			m_Text = Value
		End Set
	End Property
	''' <summary>
	''' Text and Name are held separately, so changing the displayed text leaves the name unchanged.
	''' </summary>
	Private m_Text As String
	''' <summary>
	''' ID is a public field rather than a property, so a PropertyGrid does not show it and it
	''' carries no category or description.
	''' </summary>
	Public ID As Integer

	<CategoryAttribute("Field Properties"), DescriptionAttribute("The name of the field which is used later on in the document merging process.")> Public Property Name() As String
		Get
			Return m_Name
		End Get
		Set(ByVal Value As String)
			m_Name = Value
		End Set
	End Property

	Private m_Name As String

	''' <summary>
	''' Editable and Deletable are independent flags; setting one never changes the other.
	''' </summary>
	<CategoryAttribute("Field Style"), DescriptionAttribute("Specifieds whether the field content could be edited or not.")> Public Property Editable() As Boolean
		Get
			Return m_Editable
		End Get
		Set(ByVal Value As Boolean)
			m_Editable = Value
		End Set
	End Property

	Private m_Editable As Boolean

	<CategoryAttribute("Field Style"), DescriptionAttribute("Specifieds whether the field could be deleted or not.")> Public Property Deletable() As Boolean
		Get
			Return m_Deletable
		End Get
		Set(ByVal Value As Boolean)
			m_Deletable = Value
		End Set
	End Property

	Private m_Deletable As Boolean

	''' <summary>
	''' Both colors stay Color.Empty unless assigned, so code reading them must handle the empty
	''' value.
	''' </summary>
	<CategoryAttribute("Field Style"), DescriptionAttribute("Specifieds the fore color of the field.")> Public Property Color() As System.Drawing.Color
		Get
			Return m_Color
		End Get
		Set(ByVal Value As System.Drawing.Color)
			m_Color = Value
		End Set
	End Property

	Private m_Color As System.Drawing.Color

	<CategoryAttribute("Field Style"), DescriptionAttribute("Specifieds the back color of the field.")> Public Property BackColor() As System.Drawing.Color
		Get
			Return m_BackColor
		End Get
		Set(ByVal Value As System.Drawing.Color)
			m_BackColor = Value
		End Set
	End Property

	Private m_BackColor As System.Drawing.Color

	<CategoryAttribute("Field Style"), DescriptionAttribute("Specifieds whether the field is highlighted when the caret enters the field.")> Public Property ShowActivated() As Boolean
		Get
			Return m_ShowActivated
		End Get
		Set(ByVal Value As Boolean)
			m_ShowActivated = Value
		End Set
	End Property

	Private m_ShowActivated As Boolean

End Class
End Namespace
