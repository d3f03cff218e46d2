/*
 * Lays out and draws a string as WPF glyph runs, wrapping, trimming with an ellipsis and
 * justifying it, instead of relying on TextBlock line layout. Create turns the string into
 * parallel arrays of glyph indices, advance widths and characters. It also records where line
 * breaks fell, and it returns null when the text cannot be shown this way. Measure walks those
 * arrays, applies kerning lazily, splits the text into LineInfo lines according to wrapping and
 * trimming, and stores the lines and the measured size. Draw then renders each stored line as a
 * GlyphRun with alignment, justification and decorations, creating one line from all the text if
 * Measure never ran. Kerning and justification change the shared advance-width arrays in place,
 * and _pendingKerningAdjustmentIndex keeps each character pair from being adjusted twice.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Media;
using System.Windows.Markup;

namespace Infragistics.Windows.Controls
{
    /// <summary>
    /// A class whose main purpose is to measure and layout text using GlyphRuns instead of TextBlock default line layout.  It
    ///   can layout, wrap, trim and justify text and can measure text that is wider than the available size and 'fit' it 
    ///   into the bounds.  Because it uses GlyphRun rendering directly these sizes are more accurate than from the typical 
    ///   "Zoom" layout approach.
    /// </summary>
    internal class GlyphRunFormattedText
    {
        #region Private Members

        /// <summary>
        /// Supplies the tab width through GetTextWidth and reports through SupportsKerning whether
        /// kerning adjustments are computed at all.
        /// </summary>
        private readonly ISupportTextMeasurement _textMeasurementProvider;
        private readonly GlyphTypeface _glyphTypeface;
        private readonly InternalTextRunProperties _runProperties;
        private readonly InternalTextParagraphProperties _paraProperties;
        private readonly TextTrimming _trimming;
        /// <summary>
        /// Glyph index of the U+2026 ellipsis character, or 0 when the font has none, in which case
        /// trimming falls back to three period glyphs.
        /// </summary>
        private readonly ushort _ellipsisKey;
        /// <summary>
        /// Ellipsis advance in em units straight from the typeface; CreateLine multiplies it by the
        /// rendering em size before use.
        /// </summary>
        private readonly double _ellipsisWidth;
        /// <summary>
        /// For each line break in the source, the number of glyphs emitted before it, so the value
        /// is the glyph index that starts the next line; "ab\ncd" gives [2].
        /// </summary>
        private int[] _newLineCharIndices;
        /// <summary>
        /// _glyphIndices, _advanceWidths and _charsWithGlyphs are parallel arrays with one entry
        /// per glyph; newline characters have no entry, and each tab has one entry holding a space.
        /// </summary>
        private ushort[] _glyphIndices;
        private double[] _advanceWidths;
        private char[] _charsWithGlyphs;
        /// <summary>
        /// Space glyph index; a tab is stored as this glyph with a zero advance width, and that
        /// pair is how later code tells a tab from a real space.
        /// </summary>
        private ushort _blankGlythIndex;
        private int _totalTabs;
        /// <summary>
        /// Index of the first character whose kerning pair with its successor is still unadjusted;
        /// Create sets it to the array length when the provider does not support kerning, which
        /// turns kerning off.
        /// </summary>
        private int _pendingKerningAdjustmentIndex;
        private double _lineHeight;
        /// <summary>
        /// NaN until WidthIncludingKerning first computes it; after that the cached sum is
        /// returned.
        /// </summary>
        private double _widthConsideringKerning = double.NaN;
        /// <summary>
        /// Render width used by the last JustifyLines call; Measure resets it to 0 so freshly built
        /// lines are justified again on the next Draw.
        /// </summary>
        private double _lastJustifyWidth;
        private double _width;
        /// <summary>
        /// Lazily computed width of one tab stop; 0 means not yet measured.
        /// </summary>
        private double _tabExtent;
        /// <summary>
        /// Lines produced by the last Measure, or by Draw when no Measure happened first.
        /// </summary>
        private LineInfo[] _lines;
        private Size _lastMeasureSize;
        /// <summary>
        /// Shared by all instances and filled on first use by the EN_US_Language property.
        /// </summary>
        private static XmlLanguage _EN_US_Language;

        #endregion //Private Members	
        
        #region Constructor
        /// <summary>
        /// Stores only the font and formatting inputs; Create fills the glyph arrays and the
        /// derived measurements after construction.
        /// </summary>
        private GlyphRunFormattedText(ISupportTextMeasurement textMeasurementProvider, GlyphTypeface glyphTypeFace, InternalTextRunProperties runProperties, InternalTextParagraphProperties paraProperties, TextTrimming trimming, ushort ellipsisKey, double ellipsisWidth)
        {
            this._textMeasurementProvider = textMeasurementProvider;
            this._glyphTypeface = glyphTypeFace;
            this._runProperties = runProperties;
            this._paraProperties = paraProperties;
            this._trimming = trimming;
            this._ellipsisKey = ellipsisKey;
            this._ellipsisWidth = ellipsisWidth;
        }

        #region Create
        /// <summary>
        /// Returns null, so the caller cannot use glyph-run layout, when the text is null or longer
        /// than 65534 characters, when no glyph typeface can be obtained, or when the font lacks a
        /// space glyph or any glyph the text needs.
        /// </summary>
        internal static GlyphRunFormattedText Create(ISupportTextMeasurement textMeasurementProvider, string text, InternalTextRunProperties runProperties, InternalTextParagraphProperties paraProperties, TextTrimming trimming)
        {
            if ( text == null
                ||
                text.Length > 65534 )
            {
                return null;
            }

            // The glyph maps come from the run's typeface, so every width computed below belongs
            // to that font.
            Typeface typeFace = runProperties.Typeface;
            GlyphTypeface glyphTypeFace;
            if ( !typeFace.TryGetGlyphTypeface( out glyphTypeFace ) )
            {
                return null;
            }

            // GlyphTypeface advance widths are relative to one em, so they are scaled by this
            // size; an advance of 0.5 at size 16 becomes 8.
            double renderingEmSize = runProperties.FontRenderingEmSize;

            // The lists are sized for the worst case of one glyph per character; newline
            // characters add no glyph, so they may end up shorter.
            int length            = text.Length;
            var glyphIndices      = new List<ushort>( length );
            var advanceWidths     = new List<double>( length );
            var newLineIndices    = new List<int>();
            var charsWithGlyphs   = new List<char>();

            // CharacterToGlyphMap decides which characters can be rendered, and AdvanceWidths
            // supplies their widths by glyph index.
            var charToGlyphMap   = glyphTypeFace.CharacterToGlyphMap;
            var advanceWidthMap  = glyphTypeFace.AdvanceWidths;
            double width         = 0;
            int totalTabs        = 0;

            // the space glyph is used for tabs so a font without one cannot be used
            ushort blankGlythIndex;
            if ( !charToGlyphMap.TryGetValue( ' ', out blankGlythIndex ) )
            {
                return null;
            }

            // Called once with the run properties before the loop that builds the glyph arrays.
            TextMetricsProvider.GetMetricsInfo( runProperties );

            // One pass converts characters to glyphs, records break positions and sums the
            // unkerned width.
            for ( int i = 0; i < length; i++ )
            {
                char ch = text[i];

                switch ( ch )
                {
                    case '\n':
                    case '\r':
                        // The current glyph count is recorded rather than the character index, so
                        // the values index into the glyph arrays used by Measure.
                        newLineIndices.Add( glyphIndices.Count );
                        // A CR directly followed by LF is consumed as one break, so "a\r\nb"
                        // records a single break at 1, while "a\r\n\nb" records two breaks, both
                        // at 1.
                        if ( ch == '\r' && i < length - 1 && text[i + 1] == '\n' )
                            i++;
                        continue;

                    case '\t':
                        // Tabs add no width here; Measure and CreateLine give each tab the
                        // distance to the next tab stop at layout time, and _totalTabs disables
                        // Measure's single-line shortcut.
                        totalTabs++;
                        glyphIndices.Add( blankGlythIndex );
                        charsWithGlyphs.Add( ' ' );
                        advanceWidths.Add( 0 );
                        continue;
                }

                // a character without a glyph cannot be rendered with this technique
                ushort index;
                // A single character without a glyph makes the whole text unusable; no partial
                // result is returned.
                if ( !charToGlyphMap.TryGetValue( ch, out index ) )
                {
                    return null;
                }
            
                charsWithGlyphs.Add( ch );
                glyphIndices.Add( index );

                // Scaled advance width; each value is rounded through RealToIdeal and IdealToReal
                // before being added to the total width, so _width is that rounded sum without
                // kerning or tab space.
                double advanceWidth = advanceWidthMap[index] * renderingEmSize;
                advanceWidths.Add( advanceWidth );

                // GlyphRun doesn't seem to add the full IdealPixel values for each glyph
                // when calculating the extent so we'll simulate that.
                width += TextUtilities.IdealToReal( TextUtilities.RealToIdeal( advanceWidth ) );
            }

            // The ellipsis width stays unscaled here; a key of 0 later selects the three-period
            // fallback.
            double ellipsisCharWidth = 0;
            ushort ellipsisCharIndex;
            if ( charToGlyphMap.TryGetValue( '\u2026', out ellipsisCharIndex ) )
            {
                ellipsisCharWidth = glyphTypeFace.AdvanceWidths[ellipsisCharIndex];
            }
            else
            {
                ellipsisCharIndex = 0;                
            }

            // The constructor receives only the inputs; every derived array and measurement is
            // assigned to the new instance below.
            var text_ = new GlyphRunFormattedText(textMeasurementProvider, glyphTypeFace, runProperties, paraProperties, trimming, ellipsisCharIndex, ellipsisCharWidth);

            // Line height comes from the family's line spacing and baseline, both scaled by the em
            // size; Measure and Draw step by this value.
            text_._lineHeight          = TextUtilities.GetHeight( typeFace.FontFamily.LineSpacing * renderingEmSize, typeFace.FontFamily.Baseline * renderingEmSize );
            text_._width               = width;
            text_._glyphIndices        = glyphIndices.ToArray();
            text_._advanceWidths       = advanceWidths.ToArray();
            text_._newLineCharIndices  = newLineIndices.ToArray();
            text_._charsWithGlyphs     = charsWithGlyphs.ToArray();
            text_._blankGlythIndex     = blankGlythIndex;
            text_._totalTabs           = totalTabs;

            // if the text measure provider doesn't support kerning then set the pendingKerningAdjustment 
            // index to the end so no kerning adjustments are calculated or applied.
            if ( !textMeasurementProvider.SupportsKerning )
                text_._pendingKerningAdjustmentIndex = text_._advanceWidths.Length;

            string englishFamilyName = typeFace.FontFamily.FamilyNames[EN_US_Language];

            // Fields not set here keep their defaults: the kerning index is 0 when kerning is
            // supported, _tabExtent is 0 until first needed, and _lines stays null until Measure
            // or Draw.
            return text_;
        }

        #endregion //Create
        #endregion //Constructor	
                  
        #region Public Properties
            
        /// <summary>
        /// Height of one line, used by Measure for the total height and by Draw to step from one
        /// baseline to the next.
        /// </summary>
        public double LineHeight
        {
            get { return this._lineHeight; }
        }

        /// <summary>
        /// Width of one tab stop, taken as one tenth of the provider's measured width of ten tabs,
        /// so the rounding of a single measurement is averaged out.
        /// </summary>
        private double TabExtent
        {
            get
            {
                // A stored 0 means not yet computed, so a provider that measures 0 is asked again
                // on every read.
                if ( this._tabExtent == 0 )
                {
                    const string tabStr = "\t\t\t\t\t\t\t\t\t\t";
                    double width        = this._textMeasurementProvider.GetTextWidth( tabStr );
                    this._tabExtent     = width / tabStr.Length;
                }

                return this._tabExtent;
            }
        }

        /// <summary>
        /// Unkerned sum of rounded advance widths from Create; tabs contribute nothing to it.
        /// </summary>
        public double Width
        {
            get { return this._width; }
        }

        /// <summary>
        /// Returns a value roughly equivalent to the actual extent including the kerning adjustments.  This value isn't entirely accurate
        ///   since the advance widths adjusted for kerning will be applied into the glyph run width but the actual width may be 
        ///   influenced by the ink widths of the glyphs from one glyph to the end glyph.
        /// </summary>
        internal double WidthIncludingKerning
        {
            // The sum is taken once and cached, using the advance widths as they are at that
            // moment, which include whatever kerning adjustments have been applied by then.
            get
            {
                if ( double.IsNaN( this._widthConsideringKerning ) )
                {
                    double totalWidth = 0;

                    for ( int i = 0; i < this._advanceWidths.Length; i++ )
                    {
                        // Tabs have zero advance here, so they add nothing to this total.
                        double charWidth    = this._advanceWidths[i];

                        // GlyphRun doesn't seem to add the full IdealPixel values for each glyph
                        // when calculating the extent so we'll simulate that.
                        totalWidth         += TextUtilities.IdealToReal( TextUtilities.RealToIdeal( charWidth ) ); 
                    }

                    this._widthConsideringKerning = totalWidth;                        
                }

                return this._widthConsideringKerning;
            }
        }
    
        #endregion // Public Properties
		      
        #region Methods

        #region Private Methods

        #region IsWordBreak

        /// <summary>
        /// True for characters where a line may break either before or after; '+' and '/' appear in
        /// both lists.
        /// </summary>
        private static bool IsWordBreak( char ch )
        {
            return IsWordBreakBefore( ch ) || IsWordBreakAfter( ch );
        }

        #endregion //IsWordBreak
                
        #region IsWordBreakAfter

        /// <summary>
        /// Closing punctuation, hyphen and similar characters after which a line may end;
        /// CreateLine also uses this list to keep a closing character with the ideograph before it.
        /// </summary>
        private static bool IsWordBreakAfter( char ch )
        {
            switch ( ch )
            {
                case '!':
                case '%':
                case ')':
                case '+':
                case '-':
                case '/':
                case '?':
                case '\\':
                case ']':
                case '|':
                case '}':
                case '\u00bb': // right guillemet
                case '\u2019': // right single quotation mark
                case '\u201d': // right double quotation mark
                case '\u2986': // right white parenthesis
                case '\u3002': // ideographic full stop
                case '\u3009': // right angle bracket
                case '\u300b': // right double angle bracket
                case '\u300d': // right corner bracket
                case '\u300f': // right white corner bracket
                case '\u3011': // right black lenticular bracket
                case '\u3015': // right tortoise shell bracket
                case '\u3017': // right white lenticular bracket
                case '\u3019': // right white tortoise shell bracket
                case '\u301f': // low double prime quotation mark
                    return true;

                default:
                    return false;
            }
        }

        #endregion //IsWordBreakAfter
                
        #region IsWordBreakBefore

        /// <summary>
        /// Spaces, opening brackets and currency signs before which a line may start, so they
        /// belong to the next line.
        /// </summary>
        private static bool IsWordBreakBefore( char ch )
        {
            switch ( ch )
            {
                case ' ':
                case '$':
                case '(':
                case '+':
                case '/':
                case '[':
                case '{':
                case '\u00a3':    // Pound Symbol
                case '\u00a5':    // Yen Symbol
                case '\u00ab':    // left guillemet
                case '\u2018':    // left single quotation mark
                case '\u201c':    // left double quotation mark
                case '\u20ac':    // Euro
                case '\u2116':    // No. (numero) Symbol
                case '\u2985':    // left white parenthesis
                case '\u3008':    // left angle bracket
                case '\u300a':    // left double angle bracket
                case '\u300c':    // left corner bracket
                case '\u300e':    // left white corner bracket
                case '\u3010':    // left black lenticular bracket
                case '\u3014':    // left tortoise shell bracket
                case '\u3016':    // left white lenticular bracket
                case '\u3018':    // left white tortoise shell bracket
                case '\u301d':    // reversed double prime quotation mark
                    return true;

                default:
                    return false;
            }
        }

        #endregion //IsWordBreakBefore

        #region IsIdeographicBreak

        /// <summary>
        /// Ranges checked in turn: hiragana, katakana, CJK unified ideographs, CJK extension A and
        /// fullwidth ASCII; any character in them is a break opportunity.
        /// </summary>
        private static bool IsIdeographicBreak(char ch)
        {
            // There are no spaces between words in these scripts so a line may be broken
            // after each character.

            // hiragana
            if (0x3040 <= ch && ch <= 0x309f)
                return true;

            // katakana
            if (0x30a0 <= ch && ch <= 0x30ff)
                return true;

            // CJK unified ideographs
            if (0x4e00 <= ch && ch <= 0x9faf)
                return true;

            // CJK unified ideographs extension A
            if (0x3400 <= ch && ch <= 0x4dbf)
                return true;

            // fullwidth ASCII
            if (0xff01 <= ch && ch <= 0xff5e)
                return true;

            // Every character outside the listed ranges gets false, including Latin and other
            // scripts that break at spaces.
            return false;
        }

        #endregion //IsIdeographicBreak

        #endregion //Private Methods	
			
        #region Public Methods

        #region Measure
        /// <summary>
        /// Scans the glyphs once, tracking the width of the current line, the last break
        /// opportunity and whether any visible character has been seen; a line ends at a newline or
        /// on overflow, and CreateLine builds it. The result is the widest line and the summed line
        /// heights, each clamped to availableSize, and it is also stored in _lines and
        /// _lastMeasureSize.
        /// </summary>
        public Size Measure( Size availableSize )
        {
            // New lines carry unjustified advance widths, so clearing this makes the next Draw
            // justify them.
            _lastJustifyWidth = 0;

            TextWrapping wrapping       = this._paraProperties.TextWrapping;
            TextAlignment alignment     = this._paraProperties.TextAlignment;

            // if the style doesn't allow wrapping to occur and there is no newline char we have an easy optimization - we know that
            // there will only be one line. This also applies when trimming is not used or the available width is sufficient.
            if ( wrapping == TextWrapping.NoWrap 
                && 
                alignment != TextAlignment.Justify
                && 
                this._newLineCharIndices.Length == 0 
                &&
                this._totalTabs == 0 
                && ( this._trimming == TextTrimming.None 
                     || this._width < availableSize.Width ) )
            {
                // Single-line shortcut: all text forms one line, kerned only as far as the
                // available width requires, and its width comes from WidthIncludingKerning.
                this._lines = new LineInfo[] { LineInfo.CreateLine( this, availableSize.Width ) };

                this._lastMeasureSize = new Size( Math.Min( this._lines[0]._width, availableSize.Width ),
                                                  Math.Min( this._lineHeight, availableSize.Height ) );

                return this._lastMeasureSize;
            }

            // lineInfoIndices collects indices of tabs, and of spaces met while on a paragraph's
            // first line; CreateLine uses them to extend a line back over a space, to trim whole
            // words and to justify.
            var lines             = new List<LineInfo>();
            var lineInfoIndices   = new List<int>();
            double widthExtent    = 0;
            double currentWidth   = 0;
            // Set whenever a break follows word characters, whether the break is a space or an
            // ideograph, so it is the width to return to when the line overflows.
            double lastBreakWidth = 0; // the width of the current line up to the last ideographic word break
            double totalHeight    = 0;
            
            double currentHeightAvailable = availableSize.Height;
            // The height budget is decremented per line below, so an infinite height is replaced
            // by a finite value that the subtraction and comparisons can work with.
            if ( double.IsInfinity( currentHeightAvailable ) )
            {
                // 10000000 device units
                currentHeightAvailable = 10000000;
            }

            // Index into _newLineCharIndices; breaks are consumed in order, one per loop
            // iteration.
            int pcharsIndex                 = 0;
            int wordsOnLine                 = 0;
            int lineCount                   = 0;
            double totalWidthAvailable      = availableSize.Width;
            bool isParagraphStart           = true;
            bool inWord                     = false;
            // Stays -1 until a visible character appears on the current line, so leading spaces
            // neither start a line nor trigger a wrap.
            int possibleWrapStartCharInLine = -1;   // the index of the first char of the current line
            int lastBreakCharIndex          = -1;   // the index of the char at the last ideographic word break

            int charCount = this._charsWithGlyphs.Length;
            char ch;

            // Create limits the text to 65534 characters, so the ushort counter cannot wrap; the
            // body may also move i backwards to restart after a line break.
            for ( ushort i = 0; i < charCount; i++ )
            {
                ch = this._charsWithGlyphs[i];

                // Kerning is computed lazily as the scan reaches each pair; only negative
                // adjustments tighten the pair, and advancing the pending index keeps characters
                // revisited after backtracking from being adjusted twice.
                if ( i >= this._pendingKerningAdjustmentIndex && i <  charCount - 1)
                {
                    double kerningAdjustment = TextMetricsProvider.GetKerningAdjustment(ch, this._runProperties, this._charsWithGlyphs[i + 1], 
                        this._advanceWidths[i], this._advanceWidths[i + 1]);

                    if (kerningAdjustment < 0)
                        this._advanceWidths[i] += kerningAdjustment;

                    this._pendingKerningAdjustmentIndex = i + 1;
                }

                double currentCharWidth = this._advanceWidths[i];
                bool isTabAdjusted      = false;
                
                // a tab will advance as an empty space to the next fixed tab stop.
                if ( currentCharWidth == 0 && this._glyphIndices[i] == this._blankGlythIndex )
                {
                    // A tab advances to the next multiple of the tab extent; with extent 32 and
                    // current width 50 the remainder is 18 and the tab is 14 wide, ending at 64.
                    double tabExtent = this.TabExtent;
                    double remainder = currentWidth % tabExtent;
                    currentCharWidth = tabExtent - remainder;
                    isTabAdjusted = true;
                }

                bool isNewLine         = false;
                bool isBlankLine       = false;

                // A recorded break value at or below i means the break precedes glyph i; for
                // "ab\ncd" the value 2 matches at i = 2, so the line ends before 'c'. A break
                // recorded after the last glyph never matches here and is counted after the loop.
                if ( pcharsIndex < this._newLineCharIndices.Length 
                     && 
                     this._newLineCharIndices[pcharsIndex] < i + 1 )
                {
                    // No visible character on the line yet means consecutive breaks, so the line
                    // is created empty.
                    if ( possibleWrapStartCharInLine < 0 )
                        isBlankLine = true;

                    isNewLine = true;
                    pcharsIndex++;
                }

                bool endLine = isNewLine;

                if ( !endLine )
                {
                    // when trimming a wrapped paragraph whose leading spaces don't fit, the spaces get a line of their own
                    if ( wrapping != TextWrapping.NoWrap
                        && this._trimming != TextTrimming.None
                        && possibleWrapStartCharInLine >= 0
                        && currentWidth + currentCharWidth > totalWidthAvailable
                        && lastBreakWidth == 0
                        && isParagraphStart
                        && lineInfoIndices.Count > 0 )
                    {
                        // Wrapping with trimming, on a paragraph's first line with no break
                        // recorded: the recorded leading spaces and tabs become a line of their
                        // own, and their width is removed from the current width so the text after
                        // them is measured from a fresh line.
                        int firstIndex = lineInfoIndices.First();
                        int lastIndex = lineInfoIndices.Last();
                        lineInfoIndices.Clear();

                        lineCount++;
                        totalHeight += this._lineHeight;
                        currentHeightAvailable -= this._lineHeight;

                        bool isLastLine = currentHeightAvailable <= this._lineHeight;
                        lines.Add( LineInfo.CreateLine( this, lineInfoIndices, totalWidthAvailable, firstIndex, lastIndex, isLastLine, true, false, false ) );

                        // Cleared so this leading-space split happens at most once per paragraph.
                        isParagraphStart = false;
                        currentWidth -= lines.Last()._width;
                    }

                    // Overflow is only considered after a visible character, so leading spaces
                    // alone never wrap.
                    if ( possibleWrapStartCharInLine >= 0 && currentWidth + currentCharWidth > totalWidthAvailable )
                    {
                        bool canWrap = true;

                        // Without wrapping the line ends on overflow only when no newline lies
                        // ahead; otherwise the text keeps accumulating up to that newline, where
                        // CreateLine trims it. WordEllipsis never ends the line here.
                        if ( wrapping == TextWrapping.NoWrap )
                        {
                            canWrap = false;

                            if ( this._trimming != TextTrimming.WordEllipsis )
                                endLine = this._newLineCharIndices.Length == 0 || this._newLineCharIndices[this._newLineCharIndices.Length - 1] < i;
                        }

                        if ( canWrap )
                        {
                            // Wrapping ends the line when it already holds more than one word or
                            // when the overflowing character is itself a break; Wrap also ends it
                            // within a single long word, while WrapWithOverflow lets that word run
                            // past the width.
                            endLine = wordsOnLine > 1 || IsWordBreak( ch );

                            if ( !endLine && wrapping == TextWrapping.Wrap )
                                endLine = true;
                        }
                    }
                }

                if ( endLine )
                {
                    // Every ended line adds one line height, whether it was ended by a break or by
                    // overflow.
                    lineCount++;
                    totalHeight += this._lineHeight;

                    // without wrapping the remaining text ends up on this last line
                    if ( !isNewLine && wrapping == TextWrapping.NoWrap )
                    {
                        // No newline remains ahead, so the rest of the text is cut into one final
                        // line with an ellipsis, and the scan stops.
                        if ( this._newLineCharIndices.Length == 0 || this._newLineCharIndices[this._newLineCharIndices.Length - 1] < i )
                        {
                            bool isEmptyLine = possibleWrapStartCharInLine > i;
                            LineInfo clippedLine = LineInfo.CreateLine( this, lineInfoIndices, availableSize.Width, possibleWrapStartCharInLine, i, true, true, false, isEmptyLine );
                            // The extent becomes the larger of the widest earlier line and this
                            // clipped line, clamped to the range from 0 to the available width.
                            widthExtent = currentWidth = Math.Max( 0, Math.Min( Math.Max( widthExtent, clippedLine._width ), availableSize.Width ) );
                            lines.Add( clippedLine );
                            possibleWrapStartCharInLine = -1;
                            break;
                        }
                    }

                    bool isOverflow = false;
                    ushort nextIndex;

                    // Goes back to the last recorded break when the line is not ending at a
                    // newline and the overflowing character cannot itself start a line. An
                    // ideograph counts as able to start a line unless it directly follows the
                    // recorded break.
                    if ( lastBreakWidth > 0 
                        && !isNewLine 
                        && !IsWordBreakBefore( ch ) 
                        && ( !IsIdeographicBreak( ch ) || i - 1 == lastBreakCharIndex ) )
                    {
                        // go back to the last ideographic word break
                        if ( IsWordBreakAfter( this._charsWithGlyphs[lastBreakCharIndex] ) || IsIdeographicBreak( this._charsWithGlyphs[lastBreakCharIndex] ) )
                        {
                            // The break character may end a line, so it stays on this line and
                            // scanning resumes after it.
                            i = (ushort)lastBreakCharIndex;
                            nextIndex = i;
                        }
                        else
                        {
                            // The break is a space or opening character, so the line ends before
                            // it. nextIndex then moves over any spaces from the break onward, so
                            // the next line starts at the first non-space. For "foo bar"
                            // overflowing at the 'a' of "bar", the break at 3 gives the line "foo"
                            // and scanning resumes at 'b'.
                            i = (ushort)( lastBreakCharIndex - 1 );
                            nextIndex = i;

                            // skip the spaces following the break
                            for ( int k = i; k < charCount - 1; k++ )
                            {
                                if ( this._charsWithGlyphs[k + 1] != ' ' )
                                    break;

                                nextIndex++;
                            }
                        }
                    }
                    else
                    {
                        // When the character overflows or a newline starts at it, the line ends at
                        // i - 1 and i is scanned again as part of the next line.
                        isOverflow = isNewLine || currentWidth + currentCharWidth > totalWidthAvailable;
                        nextIndex = isOverflow ? (ushort)( i - 1 ) : i;
                    }

                    // The line is the last one that fits when the remaining height cannot hold
                    // another line; with height 40 and line height 16, 40 - 16 = 24 leaves a
                    // second line, and 24 - 16 = 8 makes that second line the last.
                    currentHeightAvailable -= this._lineHeight;

                    bool isLastLine = currentHeightAvailable <= this._lineHeight;
                    // A line with no visible start, such as a blank line, starts at i.
                    int firstCharIndex = possibleWrapStartCharInLine >= 0 ? possibleWrapStartCharInLine : i;
                    // On the last line with CharacterEllipsis and wrapping, all remaining text is
                    // passed so CreateLine trims it character by character and adds the ellipsis.
                    int lastCharIndex = isLastLine && this._trimming == TextTrimming.CharacterEllipsis && wrapping != TextWrapping.NoWrap && !isNewLine
                        ? this._glyphIndices.Length - 1
                        : ( isOverflow ? Math.Max( i - 1, firstCharIndex ) : i );

                    // An ellipsis may be appended on the last line and on every line when wrapping
                    // is off.
                    LineInfo line = LineInfo.CreateLine( this, lineInfoIndices, availableSize.Width, firstCharIndex, lastCharIndex, 
                        isLastLine, isLastLine || wrapping == TextWrapping.NoWrap, isNewLine, isBlankLine );

                    lines.Add( line );
                    // Only a line ended by a newline leaves the next line at a paragraph start,
                    // which is when leading spaces are recorded.
                    isParagraphStart = isNewLine;
                    // After this line is stored, i is set to nextIndex and the loop increment
                    // resumes at nextIndex + 1, which for an overflow is the overflowing character
                    // itself; all per-line state then starts fresh.
                    widthExtent = Math.Max( widthExtent, line._width );

                    // continue with the char following the end of the line
                    i = nextIndex;
                    lineInfoIndices.Clear();
                    inWord = false;
                    possibleWrapStartCharInLine = -1;
                    currentWidth = 0;
                    lastBreakWidth = 0;
                    wordsOnLine = 0;
                }
                else
                {
                    // nothing beyond the last line can be shown without wrapping
                    if ( wrapping == TextWrapping.NoWrap 
                        && pcharsIndex >= this._newLineCharIndices.Length 
                        && lines.Count > 0 
                        && possibleWrapStartCharInLine >= 0 
                        && currentWidth + currentCharWidth > availableSize.Width )
                    {
                        // Without wrapping, once every newline is behind and a line exists, an
                        // overflowing character stops the scan; the block after the loop turns the
                        // remainder into a final trimmed line.
                        break;
                    }

                    bool isWordBreak = IsWordBreak( ch );

                    // an ideographic char is a break unless it is the last char or is followed by a closing char
                    if ( !isWordBreak 
                        && IsIdeographicBreak( ch ) 
                        && i != this._charsWithGlyphs.Length - 1 
                        && !IsWordBreakAfter( this._charsWithGlyphs[i + 1] ) )
                    {
                        // An ideograph is a break unless it is the text's last character or is
                        // followed by a closing character, so that character stays attached. Once
                        // a break exists on the line, setting inWord makes the code below record
                        // this ideograph as the newest break point.
                        if ( lastBreakWidth > 0 )
                            inWord = true;

                        isWordBreak = true;
                    }

                    bool isWordCharacter = true;

                    if ( isWordBreak )
                    {
                        // A tab is only recorded; it stays a word character, so it can begin the
                        // line's visible content and its width counts.
                        if ( isTabAdjusted )
                        {
                            lineInfoIndices.Add( i );
                        }
                        else
                        {
                            // A break following word characters remembers the width before it and
                            // its index as the point to return to on overflow.
                            if ( inWord )
                            {
                                lastBreakWidth = currentWidth;
                                lastBreakCharIndex = i;
                            }

                            inWord = false;

                            // Ideographs stay word characters. Other break characters do not: a
                            // space is only recorded on a paragraph's first line, and punctuation
                            // such as '(' or '-' starts the visible content and counts as a word
                            // when nothing visible came before.
                            if ( !IsIdeographicBreak( ch ) )
                            {
                                isWordCharacter = false;

                                if ( ch == ' ' )
                                {
                                    if ( isParagraphStart )
                                        lineInfoIndices.Add( i );
                                }
                                else if ( possibleWrapStartCharInLine < 0 )
                                {
                                    possibleWrapStartCharInLine = i;
                                    wordsOnLine++;
                                    inWord = true;
                                }
                            }
                        }
                    }

                    if ( isWordCharacter )
                    {
                        // Entering a new word increments wordsOnLine, which the wrap test uses to
                        // decide whether a line can end.
                        if ( !inWord )
                        {
                            wordsOnLine++;
                            inWord = true;
                        }

                        // The first visible character marks where the current line starts.
                        if ( possibleWrapStartCharInLine < 0 )
                            possibleWrapStartCharInLine = i;
                    }

                    // Width grows for visible content, and on the first line also for leading
                    // spaces; leading spaces on later lines add no width, because they are dropped
                    // at the wrap point.
                    if ( lineCount == 0 || possibleWrapStartCharInLine >= 0 )
                        currentWidth  += currentCharWidth;
                }
            }

            // The last line still being built counts toward the extent even if it is not created
            // below.
            widthExtent = Math.Max( widthExtent, currentWidth );

            // if there are any chars left in the buffer to create a 
            // line, create one for them
            if ( possibleWrapStartCharInLine >= 0 
                 &&
                 currentHeightAvailable >= this._lineHeight )
            {
                // Characters left after the scan form a final line running to the end of the text,
                // created only if one more line height fits.
                totalHeight += this._lineHeight;

                LineInfo lineInfo =  LineInfo.CreateLine( this, lineInfoIndices, availableSize.Width, possibleWrapStartCharInLine, this._glyphIndices.Length - 1, 
                    true, true, false, false);

                lines.Add( lineInfo );

                // A single line uses its own width, which may be less than the accumulated width
                // after trimming; with several lines the widest wins.
                if ( lines.Count == 1 )
                    widthExtent = lineInfo._width;
                else
                    widthExtent = Math.Max( widthExtent, lineInfo._width );
            }

            // any new line chars after the end of the text add to the height
            while ( pcharsIndex < this._newLineCharIndices.Length )
            {
                // Breaks after the last glyph, as in "ab\n", were never matched by the scan; each
                // adds one empty line height.
                pcharsIndex++;
                totalHeight += this._lineHeight;
            }
            
            if ( lines.Count > 0 )
            {
                this._lines = lines.ToArray();
            }
            else
            {
                // No line was produced, for example for empty text, so the whole text becomes one
                // line and one line height is counted.
                this._lines = new LineInfo[] { LineInfo.CreateLine( this, availableSize.Width ) };
                totalHeight += this._lineHeight;
            }

            // Both dimensions are clamped, so content cut off by the height budget does not
            // enlarge the reported size.
            this._lastMeasureSize = new Size( Math.Min( widthExtent, availableSize.Width ),
                                              Math.Min( totalHeight, availableSize.Height ) );

            return this._lastMeasureSize;
        }
        #endregion //Measure

        #region DrawingEnvironment
        
        #region EN_US_Language

        /// <summary>
        /// The culture is looked up once and kept in the static field; Create reads the family name
        /// through it and Draw compares family names with it.
        /// </summary>
        private static XmlLanguage EN_US_Language
        {
            get
            {
                if ( _EN_US_Language == null )
                {
                    _EN_US_Language = XmlLanguage.GetLanguage( "en-us" );
                }

                return _EN_US_Language;
            }
        }
        #endregion EN_US_Language

        #region Draw

        /// <summary>
        /// Draws the stored lines top to bottom in bounds, positioning each GlyphRun by its
        /// baseline; bottom receives the position of the last line's baseline plus the font's
        /// descent below it.
        /// </summary>
        public void Draw( DrawingContext dc, Brush foreground, Rect bounds, VerticalAlignment verticalAlignment, out double bottom )
        {
            // Without a prior Measure, all text is drawn as one kerned line limited by the bounds
            // width.
            if ( this._lines == null )
            {
                this._lines = new LineInfo[] { LineInfo.CreateLine( this, bounds.Width ) };
            }

            // Lines are justified only when the bounds width differs from the width of the last
            // justification.
            if ( _paraProperties.TextAlignment == TextAlignment.Justify
                && this._lastJustifyWidth != bounds.Width )
                JustifyLines( bounds.Width );

            var typeFace           = this._runProperties.Typeface;

            // our layout position will be the left and vertically positioned.. we'll
            // add to it on the left before rendering
            var position           = new Point();
            var renderingEmSize    = this._runProperties.FontRenderingEmSize;
            var textDecorations    = this._runProperties.TextDecorations;

            // Holds the distance from the top of the first line to the last baseline, which is
            // what vertical alignment positions.
            double totalTextHeight = this.LineHeight * this._lines.Length;

            // the glyph run is positioned by its baseline so the baseline height is used to
            // calculate the vertical position of the text.
            double baselineHeight  = this._glyphTypeface.Baseline * renderingEmSize;

            // Detect heavy versions of Arial and modify the baseline height.
            if ( typeFace.Weight == FontWeights.Black
                || typeFace.Weight == FontWeights.ExtraBold
                || typeFace.Weight == FontWeights.ExtraBlack
                || typeFace.Weight == FontWeights.UltraBlack )
            {
                // For the heavy weights checked above, when the en-US family name equals the
                // compared literal, the baseline is shifted by the font's underline position
                // scaled to the em size.
                var en_US = EN_US_Language;
                string name;

                if ( en_US != null
                    && typeFace.FontFamily.FamilyNames.TryGetValue( en_US, out name )
                    && name == "Arial" )
                baselineHeight += this._glyphTypeface.UnderlinePosition * renderingEmSize;
            }

            if ( this._lines.Length == 1 )
            {
                // A single line spans from its top to its baseline; with several lines, the space
                // below the last baseline is removed, so 3 lines of height 20 with baseline 16
                // give 60 - 4 = 56.
                totalTextHeight = baselineHeight;
            }
            else
            {
                totalTextHeight -= this.LineHeight - baselineHeight;
            }

            // The first baseline is placed from totalTextHeight; centering 56 in a 100-high box at
            // top 0 gives 22 + 16 = 38.
            switch ( verticalAlignment )
            {
                case VerticalAlignment.Center:
                    position.Y = bounds.Top + ( bounds.Height - totalTextHeight ) / 2 + baselineHeight;
                    break;

                case VerticalAlignment.Top:
                case VerticalAlignment.Stretch:
                    position.Y = bounds.Top + baselineHeight;
                    break;

                case VerticalAlignment.Bottom:
                    // For Bottom the last baseline lands on bounds.Bottom; with bottom 100 and 56
                    // - 16 = 40 the first baseline is at 60 and the third at 100.
                    position.Y = bounds.Bottom - ( totalTextHeight - baselineHeight );
                    break;
            }

            bottom = 0;

            // render all the glyphs onto the DC one line at a time
            foreach ( var line in this._lines )
            {
                // Each line is placed using its own width including any ellipsis; justified lines
                // start at the left, because their widened spaces fill the width.
                switch ( this._paraProperties.TextAlignment )
                {
                    case TextAlignment.Center:
                        position.X = bounds.Left + ( bounds.Width / 2 ) - ( line._width / 2 );
                        break;

                    case TextAlignment.Left:
                    case TextAlignment.Justify:
                        position.X = bounds.Left;
                        break;

                    case TextAlignment.Right:
                        position.X = bounds.Right - line._width;
                        break;
                }

                // Empty lines draw nothing but still advance the vertical position.
                if ( line._glyphIndices.Length != 0 )
                {
                    // The per-glyph advances come from the line, so kerning, tab stops, trimming
                    // and justification are already applied; position is the baseline origin.
                    var glyphRun = new GlyphRun( this._glyphTypeface, 0, /* isSideways */ false, renderingEmSize,
                        line._glyphIndices,
                        /*BaselineOrigin*/ position,
                        line._advanceWidths,
                        null, null, null, null, null, null );

                    // The guideline set snaps the glyph run's origin to device pixels; it is
                    // pushed before the draw and popped after.
                    var guidelines = new GuidelineSet();
                    guidelines.GuidelinesX.Add(position.X);
                    guidelines.GuidelinesY.Add(position.Y);

                    dc.PushGuidelineSet(guidelines);

                    // An explicit foreground overrides the run's brush, and the same brush colors
                    // decorations that have no pen.
                    Brush appliedForeground = foreground ?? this._runProperties.ForegroundBrush;
                    dc.DrawGlyphRun( appliedForeground, glyphRun );

                    dc.Pop();

                    if ( textDecorations != null && textDecorations.Count > 0 )
                    {
                        foreach ( var decoration in textDecorations )
                        {
                            var pen = decoration.Pen;
                             
                            // A decoration without its own pen gets one in the applied brush with
                            // the font's strikethrough or underline thickness scaled to the em
                            // size.
                            if ( pen == null )
                            {
                                double glyphDecorationWidth = ( decoration.Location == TextDecorationLocation.Strikethrough )
                                    ? this._glyphTypeface.StrikethroughThickness
                                    : this._glyphTypeface.UnderlineThickness;

                                pen = new Pen( appliedForeground, glyphDecorationWidth * renderingEmSize );
                            }

                            // Each decoration is placed relative to the baseline: an underline one
                            // unit below the font's underline position, an overline shifted by
                            // half the pen thickness, a strikethrough at the font's strikethrough
                            // position, and a baseline decoration on the baseline.
                            double itemPosition = 0;
                            switch ( decoration.Location )
                            {
                                case TextDecorationLocation.Underline:
                                    itemPosition = position.Y + 1 - this._glyphTypeface.UnderlinePosition * renderingEmSize;
                                    break;

                                case TextDecorationLocation.OverLine:
                                    itemPosition = position.Y + pen.Thickness / 2 - this._glyphTypeface.Baseline * renderingEmSize;
                                    break;

                                case TextDecorationLocation.Strikethrough:
                                    itemPosition = position.Y - this._glyphTypeface.StrikethroughPosition * renderingEmSize;
                                    break;

                                case TextDecorationLocation.Baseline:
                                    itemPosition = position.Y;
                                    break;
                            }

                            // The decoration's guideline sits at the line's vertical position plus
                            // 0.5, and it is pushed and popped around the line just like the glyph
                            // run's.
                            guidelines = new GuidelineSet();
                            guidelines.GuidelinesX.Add(position.X);
                            guidelines.GuidelinesY.Add(itemPosition + 0.5);

                            dc.PushGuidelineSet(guidelines);
                            // Decorations span only the text width before the ellipsis, so an
                            // appended ellipsis is not underlined or struck through.
                            dc.DrawLine( pen, 
                                    new Point(position.X, itemPosition), 
                                    new Point(position.X + line._widthWithoutEllipsis, itemPosition) );
                            dc.Pop();
                        }
                    }
                }

                // Overwritten for every line, so after the loop it describes the last line drawn.
                bottom = position.Y +  ( this._glyphTypeface.Height - this._glyphTypeface.Baseline ) * renderingEmSize;

                // jump by the line height for the next vertical position
                position.Y += this.LineHeight;
            }
        }

        #endregion Draw	

        #region JustifyLines

        /// <summary>
        /// Justifies every line except the last; a single line is never justified.
        /// </summary>
        private void JustifyLines( double renderWidth )
        {
            this._lastJustifyWidth = renderWidth;

            int lastLine = this._lines.Length - 2;

            for ( int i = 0; i <= lastLine; i++ )
            {
                this._lines[i].Justify( renderWidth );
            }
        }

        #endregion //JustifyLines

        #endregion //DrawingEnvironment

        #endregion Public Methods

        #endregion //Methods

        #region Private Struct

        /// <summary>
        /// One laid-out line: glyph indices and advances ready for a GlyphRun, the width with and
        /// without any ellipsis, the line's first character index in the text, and, when
        /// justifying, space positions relative to the line.
        /// </summary>
        private struct LineInfo
        {
            /// <summary>
            /// Includes the ellipsis; used for horizontal alignment and for the measured extent.
            /// </summary>
            internal readonly double _width;
            /// <summary>
            /// Excludes any ellipsis; used as the length of text decorations.
            /// </summary>
            internal readonly double _widthWithoutEllipsis;
            internal readonly int _firstCharIndex;
            internal readonly ushort[] _glyphIndices;
            internal readonly double[] _advanceWidths;
            /// <summary>
            /// Null unless the paragraph is justified and the line keeps at least one recorded
            /// space; Justify widens these entries.
            /// </summary>
            internal readonly int[] _spaceIndices;

            private LineInfo( double width, double widthWithoutEllipsis, int firstCharIndex, ushort[] glyphIndices, double[] advanceWidths, int[] spaceIndices )
            {
                this._width = width;
                this._widthWithoutEllipsis = widthWithoutEllipsis;
                this._firstCharIndex = firstCharIndex;
                this._glyphIndices = glyphIndices;
                this._advanceWidths = advanceWidths;
                this._spaceIndices = spaceIndices;
            }

            /// <summary>
            /// The whole-text line reuses the text's own arrays rather than copying them, so
            /// kerning applied by EnsureKerningAdjustments is visible through this line.
            /// </summary>
            public static LineInfo CreateLine( GlyphRunFormattedText fText, double availableWidth )
            {
                EnsureKerningAdjustments( fText, availableWidth, 0 );

                return new LineInfo( 
                    fText.WidthIncludingKerning, 
                    fText.WidthIncludingKerning, 
                                    0, fText._glyphIndices, fText._advanceWidths, null );
            }

            /// <summary>
            /// Builds one line from text indices firstCharIndex to lastCharIndex. It takes in a
            /// space directly before the start, ensures kerning, copies glyphs with tab-stop
            /// widths, trims with an ellipsis when needed, and converts recorded spaces to
            /// line-relative positions for justification.
            /// </summary>
            public static LineInfo CreateLine( GlyphRunFormattedText fText, List<int> spaceIndices, double availableWidth, int firstCharIndex, int lastCharIndex,
                bool isLastLine, bool appendEllipsisIfNecessary, bool forceNewLine, bool isEmptyLine)
            {
                // a space immediately preceding the start of the line becomes part of the line
                int start = firstCharIndex;
                // Recorded spaces directly before the start are taken into the line and removed
                // from the list; with spaces at 3 and 4 and a start of 5, scanning from the end
                // moves the start to 4 and then to 3. start keeps the original value for the
                // word-trimming check later.
                for ( int i = spaceIndices.Count - 1; i >= 0; i-- )
                {
                    int spaceIndex = spaceIndices[i];

                    if ( firstCharIndex == spaceIndex + 1 )
                    {
                        firstCharIndex--;
                        spaceIndices.RemoveAt( i );
                    }
                }
                // Kerning is applied from the final start, so the widths copied below already
                // include it.
                EnsureKerningAdjustments(fText, availableWidth, firstCharIndex);

                // watch out if this is the only line that we don't incorrectly include an extra char
                int charsForLine = isEmptyLine ? 0 : lastCharIndex + 1 - firstCharIndex;

                // An empty line copies no characters; in every other case the count is
                // lastCharIndex + 1 - firstCharIndex.
                var glyphIndices = new List<ushort>( charsForLine );
                var advanceWidths = new List<double>( charsForLine );

                double width = 0;

                // The copy loop stops before lastCharIndex on an empty line and includes it
                // otherwise.
                int countCondLimit = isEmptyLine ? lastCharIndex : lastCharIndex + 1;
                for ( int i = firstCharIndex; i < countCondLimit; i++ )
                {
                    double charWidth = fText._advanceWidths[i];
                    ushort glyphIndex = fText._glyphIndices[i];

                    // a tab will advance as an empty space to the next fixed tab stop.
                    if ( charWidth <= 0 && glyphIndex == fText._blankGlythIndex )
                    {
                        // Tab stops are measured from the line start; with extent 32 and 40
                        // already on the line, the tab gets 24. A zero extent leaves the tab zero
                        // wide.
                        double tabExtent = fText.TabExtent;
                        if ( tabExtent > 0 )
                        {
                            double remainder = width % tabExtent;
                            charWidth = tabExtent - remainder;
                        }
                    }

                    width += charWidth;

                    advanceWidths.Add( charWidth );
                    glyphIndices.Add( glyphIndex );
                }

                // Let the widthWithoutEllipsis be the width before we start lopping off chars
                double widthWithoutEllipsis = width;

                // if the line doesn't fit and we're trimming then chars must be removed to make
                // room for the ellipsis
                if ( fText._trimming != TextTrimming.None
                    && 
                    glyphIndices.Count > spaceIndices.Count )
                {
                    // Trimming happens only when trimming is on and the line holds more glyphs
                    // than recorded spaces.
                    GlyphTypeface glyphTypeface = fText._glyphTypeface;

                    if ( glyphTypeface != null )
                    {
                        IDictionary<int, ushort> charToGlyphMap = glyphTypeface.CharacterToGlyphMap;

                        ushort charIndex;
                        // All trimming requires a period glyph; without one the line keeps its
                        // full content and gets no ellipsis.
                        if ( charToGlyphMap.TryGetValue( '.', out charIndex ) )
                        {
                            var renderingEmSize = fText._runProperties.FontRenderingEmSize;
                            // Width of one period glyph scaled by the em size and 1.2; without an
                            // ellipsis glyph this is the advance of each substitute dot, and the
                            // ellipsis width is 3.5 times it. A period of 0.25 em at size 16 gives
                            // 4.8 and 16.8.
                            double widthRemoved = glyphTypeface.AdvanceWidths[charIndex] * renderingEmSize * 1.2;

                            // without an ellipsis glyph three periods are used
                            double ellipsisWidth    = fText._ellipsisKey > 0 ? fText._ellipsisWidth * renderingEmSize : widthRemoved * ( 3.5 );

                            bool needsEllipsis = false;
                            // The ellipsis is shown on the last line when appending is allowed,
                            // the line was not ended by a newline, and more text follows the line.
                            bool rendersEllipsis = isLastLine && appendEllipsisIfNecessary && fText._trimming != TextTrimming.None 
                                && !forceNewLine // when forceNewLine is true a new line is specified even if the string isn't long enough
                                && lastCharIndex < fText._charsWithGlyphs.Length - 1; // no need to render ellipsis if we're the last char in the string

                            double extraAvailableWidth = 0;

                            // Room for an ellipsis is reserved when one will be shown, and also on
                            // other lines that allow appending, unless the trimming is
                            // WordEllipsis.
                            if (rendersEllipsis
                                || (appendEllipsisIfNecessary && !isLastLine && fText._trimming != TextTrimming.WordEllipsis))
                            {
                                extraAvailableWidth = ellipsisWidth;
                            }
                            
                            if ( widthWithoutEllipsis + extraAvailableWidth > availableWidth )
                            {
                                // Trimming applies when an ellipsis may be appended, or under
                                // WrapWithOverflow when the line has no recorded spaces, so a
                                // single word is cut.
                                if (appendEllipsisIfNecessary || (fText._paraProperties.TextWrapping == TextWrapping.WrapWithOverflow && spaceIndices.Count == 0))
                                {
                                    // Content must shrink to the available width minus the
                                    // ellipsis; with 100 available, a 12-wide ellipsis and 130 of
                                    // text, the target is 88 and 42 must be removed.
                                    double widthToRemove = availableWidth - ellipsisWidth;
                                    double widthRemainingBeyondAvailableToRecover = Math.Max(0, width - widthToRemove);

                                    if (fText._trimming == TextTrimming.CharacterEllipsis)
                                    {
                                        // CharacterEllipsis removes glyphs from the end until
                                        // enough width is gone, then drops trailing spaces; tabs
                                        // are not dropped, because their source advance is zero.
                                        widthWithoutEllipsis -= RemoveCharacterByCharacter(glyphIndices, advanceWidths, widthRemainingBeyondAvailableToRecover);
                                        for (int i = glyphIndices.Count - 1; i >= 0; i--)
                                        {
                                            // stop removing spaces once we hit a char that isn't a space
                                            char chWithoutGlyph = fText._charsWithGlyphs[i + firstCharIndex];
                                            // i + firstCharIndex maps a position in the line back
                                            // to the text arrays.
                                            if (chWithoutGlyph != ' ' || fText._advanceWidths[i + firstCharIndex] <= 0)
                                                break;
                                            widthWithoutEllipsis -= advanceWidths[i];
                                            glyphIndices.RemoveAt(i);
                                            advanceWidths.RemoveAt(i);
                                        }
                                    }
                                    else
                                    {
                                        // remove whole words, working back from the last word break
                                        for (int i = Math.Max(spaceIndices.Count - 1, 0); i >= 0; i--)
                                        {
                                            // Word trimming tries cut points from the last
                                            // recorded space backwards; with no spaces it makes
                                            // one pass in which the first word of the line is
                                            // protected.
                                            char[] charsWithGlyphs = fText._charsWithGlyphs;

                                            int index;
                                            if (spaceIndices.Count > 0)
                                            {
                                                index = spaceIndices[i];
                                            }
                                            else
                                            {
                                                // find the end of the first word of the line
                                                index = firstCharIndex + 1;

                                                // The first word ends before a break-before
                                                // character, before an ideograph not followed by a
                                                // closing character, or just after a break-after
                                                // character; index then counts the glyphs kept from
                                                // the line start.
                                                for (int j = 1; j < glyphIndices.Count - 1; j++)
                                                {
                                                    char ch2 = charsWithGlyphs[firstCharIndex + j];
                                                    if (IsWordBreakBefore(ch2))
                                                    {
                                                        break;
                                                    }
                                                    
                                                    if (IsIdeographicBreak(ch2) && !IsWordBreakAfter(charsWithGlyphs[firstCharIndex + j + 1]))
                                                    {
                                                        break;
                                                    }

                                                    index++;

                                                    if ( IsWordBreakAfter(ch2))
                                                        break;
                                                }
                                            }

                                            // The number of leading glyphs that must stay; the
                                            // removal loop below only removes positions at or
                                            // beyond it.
                                            int charsToRemove = index - firstCharIndex;
                                            // Nothing is protected when the cut point is a tab at
                                            // the line's start, so word trimming stops there.
                                            if (charsToRemove == 0 && spaceIndices.Count > 0 && fText._advanceWidths[index] == 0 && fText._glyphIndices[index] == fText._blankGlythIndex)
                                                break;

                                            // The character just after the line's current last
                                            // glyph, or '\0' at the end of the text; the removal
                                            // loop checks it against each candidate to find a
                                            // natural line end.
                                            char wordBreakAfterChar = firstCharIndex + glyphIndices.Count < fText._glyphIndices.Length ? charsWithGlyphs[firstCharIndex + glyphIndices.Count] : '\0';

                                            // Removes glyphs from the end. Once enough width is
                                            // recovered it stops at a natural end: after a
                                            // break-after character, at an ideograph whose
                                            // follower is not a closing character, or before an
                                            // ideograph where the candidate is not a break-before
                                            // character.
                                            for (int j = glyphIndices.Count - 1; j >= charsToRemove; j--)
                                            {
                                                double charWidth = advanceWidths[j];
                                                char breakCandidate = charsWithGlyphs[j + firstCharIndex];

                                                if (widthRemainingBeyondAvailableToRecover <= 0)
                                                {
                                                    if (IsWordBreakAfter(breakCandidate))
                                                        break;

                                                    if (IsIdeographicBreak(breakCandidate))
                                                    {
                                                        if (!IsWordBreakAfter(wordBreakAfterChar))
                                                            break;
                                                    }
                                                    else if (IsIdeographicBreak(wordBreakAfterChar))
                                                    {
                                                        if (!IsWordBreakBefore(breakCandidate))
                                                            break;
                                                    }
                                                }

                                                // if we have width remaining to recover then we're going to always be hiding a character
                                                // so reduce the remaining amount to recover
                                                widthRemainingBeyondAvailableToRecover -= charWidth;
                                                // Each removed glyph reduces both the width still to
                                                // recover and the text width kept before the
                                                // ellipsis.
                                                widthWithoutEllipsis -= charWidth;
                                                glyphIndices.RemoveAt(j);
                                                advanceWidths.RemoveAt(j);

                                                // When enough width is gone and the removed
                                                // character was a space or other break-before
                                                // character, the line now ends before it.
                                                if (widthRemainingBeyondAvailableToRecover <= 0)
                                                {
                                                    // if we've removed enough width and we hit a word break char then stop
                                                    // as we are looking to pretend that we've reached the end of a word.
                                                    if (IsWordBreakBefore(breakCandidate))
                                                        break;
                                                }

                                                wordBreakAfterChar = breakCandidate;
                                            }

                                            // if we've recovered enough width then we are done
                                            if (widthRemainingBeyondAvailableToRecover <= 0)
                                                break;

                                            // if the previous break is a tab and almost enough width was removed
                                            // then consider it enough
                                            if ( i > 0 && widthRemainingBeyondAvailableToRecover < 0.02 && !fText._textMeasurementProvider.SupportsKerning &&
                                                fText._advanceWidths[spaceIndices[i - 1]] == 0 && fText._glyphIndices[spaceIndices[i-1]] == fText._blankGlythIndex )
                                            {
                                                // With kerning off, a shortfall below 0.02 is
                                                // accepted as enough when the previous cut point is
                                                // a tab.
                                                widthRemainingBeyondAvailableToRecover = 0;
                                                break;
                                            }
                                        }

                                        // if we still have width remaining to recover and the line was extended back
                                        // over a leading space then drop the line's content
                                        if (widthRemainingBeyondAvailableToRecover > 0 && glyphIndices.Count > 0 && start > firstCharIndex)
                                        {
                                            // The line was extended back over a leading space and
                                            // its words still do not fit, so all its content is
                                            // dropped.
                                            glyphIndices.Clear();
                                            advanceWidths.Clear();
                                            widthWithoutEllipsis = 0;
                                            widthRemainingBeyondAvailableToRecover = 0;
                                        }

                                        // worst case we've removed all the way back to a word boundary but our text is longer than our available width, 
                                        // so remove the remaining chars character by character until there is room for the ellipsis
                                        if (widthRemainingBeyondAvailableToRecover > 0)
                                            widthWithoutEllipsis -= RemoveCharacterByCharacter(glyphIndices, advanceWidths, widthRemainingBeyondAvailableToRecover);
                                    }

                                    // width now excludes the ellipsis, which the next step adds
                                    // back.
                                    width = widthWithoutEllipsis;
                                    needsEllipsis = true;
                                }
                            }
                            else if (rendersEllipsis)
                            {
                                // The content fits, but more text follows on the last line, so an
                                // ellipsis is still appended.
                                needsEllipsis = true;
                            }

                            if ( needsEllipsis )
                            {
                                width += ellipsisWidth;

                                // The ellipsis glyph is used when the font has one; otherwise
                                // three period glyphs are added, each advancing by the
                                // period-based width.
                                if ( fText._ellipsisKey > 0 )
                                {
                                    glyphIndices.Add( fText._ellipsisKey );
                                    advanceWidths.Add( ellipsisWidth );
                                }
                                else
                                {
                                    for ( int i = 0; i < 3; i++ )
                                    {
                                        glyphIndices.Add( charIndex );
                                        advanceWidths.Add( widthRemoved );
                                    }
                                }
                            }
                        }
                    }
                }

                // Only build the space indices array if we are justifying
                var justifyIndices = fText._paraProperties.TextAlignment == TextAlignment.Justify
                    ? spaceIndices : null;
                // Space positions are kept only for justified paragraphs; otherwise the line
                // carries no space indices.
                int[] justifyIndexArray = null;

                if (justifyIndices != null)
                {
                    // remove the indices of spaces that were removed from the end of the line
                    for (int i = justifyIndices.Count - 1; i >= 0; i--)
                    {
                        // The list is ordered by index, so scanning from the end removes only the
                        // spaces that trimming cut away and stops at the first one still inside
                        // the line.
                        int spaceIndex = justifyIndices[i] - firstCharIndex;
                        if (spaceIndex < advanceWidths.Count)
                            break;

                        spaceIndices.RemoveAt(i);
                    }

                    if (justifyIndices.Count > 0)
                    {
                        // Positions become relative to the line so they index its own advance
                        // array; with a start of 10, a space at 14 becomes 4.
                        justifyIndexArray = justifyIndices.ToArray();

                        // make the indices relative to the start of the line so they
                        // index into the line's advance widths
                        for (int i = 0; i < justifyIndexArray.Length; i++)
                            justifyIndexArray[i] -= firstCharIndex;
                    }
                }

                return new LineInfo(width, widthWithoutEllipsis, firstCharIndex, glyphIndices.ToArray(), advanceWidths.ToArray(), justifyIndexArray);
            }

            /// <summary>
            /// Spreads the gap between the render width and the line width evenly over the line's
            /// spaces by widening their advances in place; with width 200, a line of 170 and 3
            /// spaces, each space grows by 10.
            /// </summary>
            public void Justify( double renderWidth )
            {
                var widthRemaining = renderWidth - this._width;

                // Lines that already fill the width, or have no spaces to widen, are left
                // unchanged.
                if ( widthRemaining <= 0 || this._spaceIndices == null || this._spaceIndices.Length == 0 )
                    return;

                // distribute the remaining width evenly over the spaces
                var pixelsPerChar = widthRemaining / this._spaceIndices.Length;

                foreach ( int spaceIndex in this._spaceIndices )
                {
                    this._advanceWidths[spaceIndex] += pixelsPerChar;
                }
            }

            /// <summary>
            /// Applies pending kerning from the pending index onward, stopping at the text end or
            /// once the advances summed from lineStartIndex reach the available width, so text
            /// beyond the visible part is kerned only when reached later.
            /// </summary>
            private static void EnsureKerningAdjustments(GlyphRunFormattedText fText, double availableWidth, int lineStartIndex)
            {
                int maxCharIndex = fText._charsWithGlyphs.Length - 1;

                // if there are more than 1 char
                if (fText._pendingKerningAdjustmentIndex <= maxCharIndex - 1)
                {
                    // Starting at the lower of the line start and the pending index makes the
                    // running total cover the line from its first character.
                    double totalAdvance = 0;

                    // iterate the chars until we have reached the end of the pending or the end of the available width        
                    for (int i = Math.Min(lineStartIndex, fText._pendingKerningAdjustmentIndex); i <= maxCharIndex - 1; i++)
                    {
                        // don't apply kerning adjustments at a space break which are basically accounted for in the advance width
                        if ( fText._advanceWidths[i] != 0 && fText._advanceWidths [i+1] != 0)
                        {
                            // Pairs involving a zero-width tab are skipped both for adjustment and
                            // for the total; a pair is adjusted only once, because the pending
                            // index moves past it.
                            if (i >= fText._pendingKerningAdjustmentIndex)
                            {
                                double kerningAdjustment = TextMetricsProvider.GetKerningAdjustment(fText._charsWithGlyphs[i], fText._runProperties, fText._charsWithGlyphs[i + 1], 
                                    fText._advanceWidths[i], fText._advanceWidths[i + 1]);

                                if (kerningAdjustment < 0)
                                    fText._advanceWidths[i] += kerningAdjustment;

                                fText._pendingKerningAdjustmentIndex = i + 1;
                            }

                            // Only characters from the line start count toward the width limit.
                            if (i >= lineStartIndex)
                            {
                                totalAdvance += fText._advanceWidths[i];

                                if (totalAdvance >= availableWidth)
                                    break;
                            }
                        }
                    }
                }
            }

            /// <summary>
            /// Removes glyphs from the end of the line until the requested width is covered, always
            /// keeping the first glyph, and returns the width removed, which can exceed the
            /// request.
            /// </summary>
            private static double RemoveCharacterByCharacter(List<ushort> glyphIndices, List<double> advanceWidths, double widthRemainingToRecover)
            {
                if (widthRemainingToRecover <= 0)
                    return 0;

                double totalRemoved = 0;

                // Needing 10 with widths [8, 6, 5], the loop removes 5 and then 6, returns 11 and
                // leaves [8].
                for (int j = advanceWidths.Count - 1; j >= 1; j--)
                {
                    double charWidth = advanceWidths[j];
                    widthRemainingToRecover -= charWidth;
                    totalRemoved += charWidth;
                    advanceWidths.RemoveAt(j);
                    glyphIndices.RemoveAt(j);

                    if (widthRemainingToRecover <= 0)
                        break;
                }

                return totalRemoved;
            }
        }

        #endregion // Private Struct
    }
}
