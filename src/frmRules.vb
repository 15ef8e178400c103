' Builds a fixed rules page for the card game as one Rich Text Format string and shows it in the
' form's RichTextBox when the form loads. The load handler makes the only call to GetRTF. GetRTF
' appends a header, then alternating heading and body paragraphs, then the brace that closes the
' document. The header holds the font, color and style tables plus a page background. No state is
' kept, so the text is rebuilt on every load.
Imports System.Text

Public Class frmRules

    ''' <summary>
    ''' Assigning Rtf replaces the box's content with the parsed document, and invalid RTF makes
    ''' this assignment throw instead of showing text, so an edit to GetRTF that breaks the markup
    ''' surfaces here when the form opens.
    ''' </summary>
    Private Sub frmRules_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fill the RichTextBox with some RTF to make it
        ' look sorta "word-processor-ish"
        RichTextBox1.Rtf = GetRTF()
    End Sub

    ''' <summary>
    ''' The pieces must stay in document order: the tables come before any paragraph that refers to
    ''' them, and the single closing brace comes last.
    ''' </summary>
    Private Function GetRTF() As String 'Applying some Rich Text Format codes.
        Dim str As New StringBuilder

        ' The first section is the opening and setup of the RTF stream
        str.Append("{\rtf1\ansi\ansicpg1252\deff0\deflang1033\deflangfe1033{\fonttbl{\f0\froman\fprq2\fcharset0 Times New Roman;}}")
        ' The color table starts with an empty entry, so \cf0 means the default text color. \cf1
        ' is the first entry (RGB 0,0,255), used by the title, and \cf2 is the second (RGB
        ' 165,42,42), used by section headings.
        str.Append("{\colortbl ;\red0\green0\blue255;\red165\green42\blue42;}")
        ' The style entries carry no formatting of their own, so the \s1 and \s2 tags below only
        ' label paragraphs. Their look comes from the explicit control words on each paragraph.
        str.Append("{\stylesheet{\s0 Normal;}{\s1 heading 1;}{\s2 heading 2;}}")
        ' Opens three nested groups for the page background shape, and the fill properties on the
        ' following lines go inside them.
        str.Append("{\*\generator Msftedit 5.41.15.1515;}\viewkind5\uc1{\*\background{\shp{\*\shpinst")
        str.Append("{\sp{\sn fillType}{\sv 0}}")
        str.Append("{\sp{\sn fillColor}{\sv 16704720}}")
        str.Append("{\sp{\sn fillBackColor}{\sv 0}}")
        str.Append("{\sp{\sn fillFocus}{\sv 0}}")
        str.Append("{\sp{\sn fillBlip}{\sv {\pict\wmetafile0")
        ' Exactly six braces are needed: three close the groups opened on the previous line and
        ' three close the background groups. With any other count, the rest of the text would fall
        ' inside the background definition or close the document early.
        str.Append("}}}}}}")

        ' Formats heading
        str.Append("\pard\s2\sb100\sa100\qc\cf1\b\f0\fs60 The Game of Trash\par")

        ' Content
        ' The Deck
        str.Append("\pard\s1\sb100\sa100\cf2\kerning36\fs45 The Deck\par")
        ' \pard resets only paragraph settings, so each body paragraph turns off bold, color and
        ' kerning itself with \b0, \cf0 and \kerning0. Sizes are in half-points, so \fs29 is 14.5
        ' pt body text under 22.5 pt headings (\fs45).
        str.Append("\pard\sb100\sa100\cf0\kerning0\b0\fs29 The deck of Trash consists of 52 cards divided into four colored sets: Red, blue, green, and gold. Each colored set consists of thirteen cards: One through Ten, two Trash cards, and a Joker. \par")

        ' Deal
        str.Append("\pard\s1\sb100\sa100\cf2\kerning36\b\fs45 Deal\par")
        ' Later headings restate \b because every body paragraph switches it off. The first
        ' section heading omits \b and is bold only because the title's \b is still in effect, so
        ' inserting a body paragraph before it would make that heading lose its bold.
        str.Append("\pard\sb100\sa100\cf0\kerning0\b0\fs29 The PC Dealer shuffles the cards and deals each player ten cards in the first round, laying out the cards in two rows to represent the numbers One through Five and Six through Ten. The remaining deck is placed along the left side of the screen. \par")

        ' Play the Game
        str.Append("\pard\s1\sb100\sa100\cf2\kerning36\b\fs45 Play The Game\par")
        ' The two literals are joined with & into one string so the text stays a single paragraph
        ' ended by one \par before the next \pard.
        str.Append("\pard\sb100\sa100\cf0\kerning0\b0\fs29 The first player clicks the top card on the deck to flip the card up. If it is a numbered card (One through Ten), the player drags and drops it on the appropriate face down card. For instance, a Three replaces the third card, while a Nine replaces the ninth card." & _
        " The face down card instantly moves to the active player's Holding Bin just to the left of her ten face-down cards. A card sitting in the Holding Bin MUST be played next. \par")

        ' Discarding
        str.Append("\pard\s1\sb100\sa100\cf2\kerning36\b\fs45 Discarding\par")
        str.Append("\pard\sb100\sa100\cf0\kerning0\b0\fs29 If a player draws a Trash card or a number card for a spot he's already played, or if the card sitting in the Holding Bin is of no use to him, he must move that card to the discard pile near the deck. This ends his turn. \par")

        ' As The Game Progresses
        str.Append("\pard\s1\sb100\sa100\cf2\kerning36\b\fs45 As The Game Progresses\par")
        str.Append("\pard\sb100\sa100\cf0\kerning0\b0\fs29 Each competing player is allowed to use the card just discarded by the previous player - the top card in the Discard Pile. A player may only use the top card on the deck OR the top Trash Card. \par")

        ' Winning a Round
        str.Append("\pard\s1\sb100\sa100\cf2\kerning36\b\fs45 Winning a Round\par")
        str.Append("\pard\sb100\sa100\cf0\kerning0\b0\fs29 When a player has replaced all the face-down cards in front of her, she wins that round. The PC Dealer re-shuffles the Deck and deals the cards again, yet now the winner of the previous round is dealt one fewer card. She has one fewer card to replace to win the next round! \par")

        ' Winning the Game
        str.Append("\pard\s1\sb100\sa100\cf2\kerning36\b\fs45 Winning the Game\par")
        str.Append("\pard\sb100\sa100\cf0\kerning0\b0\fs29 Play continues through several rounds until one player has only one face-down card in front of him. If he draws a One before the other player replaces all their face-down cards, the player wins the round - and the game. \par")

        ' Jokers
        str.Append("\pard\s1\sb100\sa100\cf2\kerning36\b\fs45 Jokers\par")
        str.Append("\pard\sb100\sa100\cf0\kerning0\b0\fs29 By default, there are four Joker cards in the deck, one for each of the deck's four colors. These Joker cards may be played in any position - One through Ten." & _
        " Feel free to use the Tools menu to turn the Joker option on or off. When turned off the four Joker cards are replaced with four additional Trash cards. \par")

        ' Jokers Wild
        str.Append("\pard\s1\sb100\sa100\cf2\kerning36\b\fs45 Jokers Wild\par")
        str.Append("\pard\sb100\sa100\cf0\kerning0\b0\fs29 Optionally, you may turn the four Joker cards into truly wild cards: When the Jokers Wild option is turned on, a Joker may be moved from one position to another. Here's how to do it: If a player has already played a Joker AND the next card to be played" & _
        " (the card in the Holding Bin, the top Deck card, or the top Trash card) can be played in that same position, then the player is free to move the Joker card from its current position to another position." & _
        " The PC Dealer will immediately move the next card to be played into the position just vacated by the moved Joker card. As always, the face down position card replaced by the Joker moves to the Holding Bin. When Jokers are wild, they may be moved as many times as possible." & _
        " Feel free to use the Tools menu to turn the Jokers Wild option on or off. \par")

        ' Statistics
        str.Append("\pard\s1\sb100\sa100\cf2\kerning36\b\fs45 Statistics\par")
        str.Append("\pard\sb100\sa100\cf0\kerning0\b0\fs29 Optionally, you can track statistics for your games. When activated, the program will display the amount of time and number of turns needed for each round within a game, as well as for the entire game." & _
        " Feel free to use the Tools menu to turn the Show Statistics option on or off. \par")

        ' Closes the document
        str.Append("}")

        ' The last appended brace closes the group opened by {\rtf1 in the header, so the returned
        ' string is one balanced top-level group.
        Return str.ToString

    End Function

End Class
