Namespace Utility

	''' <summary>
	''' Commonly used character and string constants.
	''' </summary>
	Public Class Constants

		''' <summary>
		''' Commonly used Unicode character codes and their uses.
		''' </summary>
		Public Class Unicode

			''' <summary>
			''' A list of bullets and their uses.
			''' </summary>
			Public Class BulletPoints

				''' <summary>
				''' HTML: &bull; Unicode: U+2022
				''' </summary>
				Public Const BLACK_CIRCLE As Char = ChrW(&H2022)

				''' <summary>
				''' HTML: &#9899; Unicode: U+26AB
				''' </summary>
				Public Const BLACK_MEDIUM_CIRCLE As Char = ChrW(&H26AB)

				''' <summary>
				''' HTML: &#11044; Unicode: U+2B24
				''' </summary>
				Public Const BLACK_LARGE_CIRCLE As Char = ChrW(&H2B24)

			End Class

			''' <summary>
			''' These are arrows, pointers, recycling, information and warning signs. Every constant
			''' here is a single Char, so only code points up to U+FFFF fit. A symbol beyond that
			''' needs a String holding a surrogate pair. Whether a glyph appears depends on the font
			''' the text is drawn with, and several of these code points are missing from older
			''' fonts.
			''' </summary>
			Public Class Symbols

				''' <summary>
				''' HTML: &#9850; &#x267A; Unicode: U+267A
				''' </summary>
				Public Const RECYCLING_THIN As Char = ChrW(&H267A)

				''' <summary>
				''' HTML: &#9842; Or &#x2672; Unicode: U+2672
				''' </summary>
				Public Const RECYCLING As Char = ChrW(&H2672)

				''' <summary>
				''' HTML: &#8505; &#x2139; Unicode: U+2139
				''' </summary>
				Public Const INFORMATION_SOURCE As Char = ChrW(&H2139)

				''' <summary>
				''' HTML: &#9888; &#x26A0; Unicode: U+26A0
				''' </summary>
				Public Const WARNING As Char = ChrW(&H26A0)

				''' <summary>
				''' HTML: &#11205; Unicode: U+2BC5
				''' </summary>
				Public Const ARROW_UP As Char = ChrW(&H2BC5)

				''' <summary>
				''' HTML: &#11206; Unicode: U+2BC6
				''' </summary>
				Public Const ARROW_DOWN As Char = ChrW(&H2BC6)

				''' <summary>
				''' HTML: &#9650; Unicode: U+25B2
				''' </summary>
				Public Const ARROW_THICK_UP As Char = ChrW(&H25B2)

				''' <summary>
				''' HTML: &#9660; Unicode: U+25BC
				''' </summary>
				Public Const ARROW_THICK_DOWN As Char = ChrW(&H25BC)

				''' <summary>
				''' HTML: &#11161; Unicode: U+2B99
				''' </summary>
				Public Const ARROW_HEAD_LIGHTED_UP As Char = ChrW(&H2B99)

				''' <summary>
				''' HTML: &#11163; Unicode: U+2B9B
				''' </summary>
				Public Const ARROW_HEAD_LIGHTED_DOWN As Char = ChrW(&H2B9B)

				''' <summary>
				''' HTML: &#11165; Unicode: U+2B9D
				''' </summary>
				Public Const ARROW_HEAD_BLACK_UP As Char = ChrW(&H2B9D)

				''' <summary>
				''' HTML: &#11167; &#x2B9F; Unicode: U+2B9F
				''' </summary>
				Public Const ARROW_HEAD_BLACK_DOWN As Char = ChrW(&H2B9F)

				''' <summary>
				''' HTML: &#8594; Unicode: U+2192
				''' </summary>
				Public Const ARROW_RIGHT As Char = ChrW(&H2192)

				''' <summary>
				''' HTML: &#8678; Unicode: U+21E6
				''' </summary>
				Public Const ARROW_WHITE_LEFT As Char = ChrW(&H21E6)

				''' <summary>
				''' HTML: &#8680; Unicode: U+21E8
				''' </summary>
				Public Const ARROW_WHITE_RIGHT As Char = ChrW(&H21E8)

				''' <summary>
				''' HTML: &#8679; Unicode: U+21E7
				''' </summary>
				Public Const ARROW_WHITE_UP As Char = ChrW(&H21E7)

				''' <summary>
				''' HTML: &#8681; Unicode: U+21E9
				''' </summary>
				Public Const ARROW_WHITE_DOWN As Char = ChrW(&H21E9)

				''' <summary>
				''' HTML: &#11013; Unicode: U+2B05
				''' </summary>
				Public Const ARROW_BLACK_LEFT As Char = ChrW(&H2B05)

				''' <summary>
				''' HTML: &#11104; &#x2B60; Unicode: U+2B60
				''' </summary>
				Public Const ARROW_TRIANGLEHEAD_LEFT As Char = ChrW(&H2B60)

				''' <summary>
				''' HTML: &#11106; &#x2B62; Unicode: U+2B62
				''' </summary>
				Public Const ARROW_TRIANGLEHEAD_RIGHT As Char = ChrW(&H2B62)

				''' <summary>
				''' HTML: &#11105; &#x2B61; Unicode: U+2B61
				''' </summary>
				Public Const ARROW_TRIANGLEHEAD_UP As Char = ChrW(&H2B61)

				''' <summary>
				''' HTML: &#11107; &#x2B63; Unicode: U+2B63
				''' </summary>
				Public Const ARROW_TRIANGLEHEAD_DOWN As Char = ChrW(&H2B63)

				''' <summary>
				''' HTML: &#9669; &#x25C5; Unicode: U+25C5
				''' </summary>
				Public Const POINTER_WHITE_LEFT As Char = ChrW(&H25C5)

				''' <summary>
				''' HTML: &#9659; &#x25BB; Unicode: U+25BB
				''' </summary>
				Public Const POINTER_WHITE_RIGHT As Char = ChrW(&H25BB)

			End Class

			''' <summary>
			''' A list of scientific symbols and their uses.
			''' </summary>
			Public Class Science

				''' <summary>
				''' HTML: &#9889; &#x26A1; Unicode: U+26A1
				''' </summary>
				Public Const HIGH_VOLTAGE As Char = ChrW(&H26A1)

				''' <summary>
				''' HTML: &#9883; U+269B
				''' </summary>
				Public Const ATOM As Char = ChrW(&H269B)

			End Class

			''' <summary>
			''' This holds tool symbols, as a single Char each for the same reason as the other
			''' groups.
			''' </summary>
			Public Class Tools

				''' <summary>
				''' HTML: &#9874; U+2692
				''' </summary>
				Public Const HAMMER_AND_PICK As Char = ChrW(&H2692)

			End Class

			''' <summary>
			''' This holds weapon symbols. The value is a Char, so it can be added to a string or
			''' compared to a character directly.
			''' </summary>
			Public Class Weapons

				''' <summary>
				''' HTML: &#9876; U+2694
				''' </summary>
				Public Const CROSSED_SWORDS As Char = ChrW(&H2694)

			End Class

			''' <summary>
			''' This holds accessibility symbols. The value is a Char, so it fits where one
			''' character is expected.
			''' </summary>
			Public Class Accessibility

				''' <summary>
				''' HTML: &#9855; U+267F
				''' </summary>
				Public Const WHEELCHAIR As Char = ChrW(&H267F)

			End Class

			''' <summary>
			''' These are miscellaneous symbols. The white and black suits come in pairs: each white
			''' variant sits one code point away from its black counterpart within U+2660 to U+2667.
			''' For example, SUIT_SPADE is U+2660 and SUIT_SPADE_WHITE is U+2664.
			''' </summary>
			Public Class Other

				''' <summary>
				''' HTML: &#9881; U+2699
				''' </summary>
				Public Const GEAR As Char = ChrW(&H2699)

				''' <summary>
				''' HTML: &#9831; U+2667
				''' </summary>
				Public Const SUIT_CLUB_WHITE As Char = ChrW(&H2667)

				''' <summary>
				''' HTML: &#9827; U+2663
				''' </summary>
				Public Const SUIT_CLUB As Char = ChrW(&H2663)

				''' <summary>
				''' HTML: &#9826; U+2662
				''' </summary>
				Public Const SUIT_DIAMOND_WHITE As Char = ChrW(&H2662)

				''' <summary>
				''' HTML: &#9830; U+2666
				''' </summary>
				Public Const SUIT_DIAMOND As Char = ChrW(&H2666)

				''' <summary>
				''' HTML: &#9829; U+2665
				''' </summary>
				Public Const SUIT_HEART As Char = ChrW(&H2665)

				''' <summary>
				''' HTML: &#9825; U+2661
				''' </summary>
				Public Const SUIT_HEART_WHITE As Char = ChrW(&H2661)

				''' <summary>
				''' HTML: &#9828; U+2664
				''' </summary>
				Public Const SUIT_SPADE_WHITE As Char = ChrW(&H2664)

				''' <summary>
				''' HTML: &#9824; U+2660
				''' </summary>
				Public Const SUIT_SPADE As Char = ChrW(&H2660)

			End Class

		End Class

	End Class

End Namespace
