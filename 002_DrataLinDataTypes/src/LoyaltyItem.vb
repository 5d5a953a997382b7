' An XML-serializable loyalty item using the same XmlRoot namespace as LoyaltyFilmIdentifier,
' built from auto-properties. Most strings start as empty strings, but NameAlt, the three
' translation lists and PricingStructure start as Nothing.
Imports System
Imports System.Xml.Serialization
Imports System.Collections.Generic

<XmlRoot([Namespace]:="http://loyalty.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class LoyaltyItem

       ''' <summary>
       ''' CalrevelID, RecognitionID and BalanceTypeID are Strings defaulting to "", unlike
       ''' Recognition's Integer Id and BalanceTypeId, so matching them needs a conversion.
       ''' </summary>
       Public Property CalrevelID As String = ""

       Public Property Name As String = ""


       Public Property NameAlt As String

       ''' <summary>
       ''' A link to the Recognition
       ''' </summary>
       Public Property RecognitionID As String = ""

       Public Property BalanceTypeID As String = ""

       Public Property MessageText As String = ""

       Public Property MessageTextAlt As String = ""


       Public Property QtyAvailable As Decimal = 0

       Public Property QtyEarned As Decimal

       Public Property DisplayItem As Boolean = False

       Public Property Description As String = ""

       Public Property DescriptionAlt As String = ""

       Public Property IsManuallySelected As Boolean

       ''' <summary>
       ''' LatestDateAvail is a non-nullable DateTime that reads DateTime.MinValue when unset,
       ''' whereas Recognition.LatestAvailableDate can be Nothing.
       ''' </summary>
       Public Property LatestDateAvail As DateTime

       Public Property SequenceNumber As Integer

       Public Property NameTranslations As List(Of Translation)

       Public Property DescriptionTranslations As List(Of Translation)

       Public Property MessageTextTranslations As List(Of Translation)

       Public Property PricingStructure As RecognitionPricingStructure
End Class
