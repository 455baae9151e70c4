/*
 * Turns one bar code or QR code command into a ten-slot object array for the caller. The command
 * can come from the attributes of an XML element or from the fixed columns of a parsed text line.
 * Both parsers fill the same slots with the same encodings: operator, position, module width (2 by
 * default), height, an HRI or data-type code, a font or error-correction code, two slots fixed at
 * "0", a code-type number and the text. Named values are upper-cased and mapped to small integers,
 * and anything not recognised is stored as the original string. The text goes through
 * ConvertToCP437 unless the global code page 437 flag is off or the data type is binary (9).
 */
using System;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Windows.Forms;
using LannoLia.My;
using System.IO.Ports;
using System.Xml;
using System.Net.Sockets;


namespace LannoLia
{
    public partial class Form01_Main : Form
    {
        #region "Parse bar code QR code parameters"
        private void parseBarCodeQRCodeParams_Xml(XmlReader InputFile, ref int @operator, ref object[] Parameter)
        {
            string parseString;
            string attributeName;
            // null means "no text attribute seen". An attribute with an empty value sets this to
            // "", so slot 9 is then still written, as an empty string.
            string textValue = null;

            // default QRC module width
            Parameter[2] = 2;

            // No attribute maps to slots 6 and 7, so every XML command leaves them as the string
            // "0", the same value the text-line parser writes.
            Parameter[6] = "0";
            Parameter[7] = "0";

            // Check all attributes
            while (InputFile.MoveToNextAttribute())
            {

                // Operators.CompareString with false compares ordinally and case-sensitively. The
                // name is lower-cased once here so that POS, Pos and pos all match the lower-case
                // literals below.
                attributeName = InputFile.Name.ToLower();

                // Each branch accepts a short and a long alias for the same slot. If an element
                // carries both, for example pos and position, the one read later in attribute
                // order wins, because each branch simply overwrites the slot.
                if (Operators.CompareString(attributeName, "ope", false) == 0 | Operators.CompareString(attributeName, "operator", false) == 0)
                {
                    // Conversions.ToInteger throws when the value is not numeric text, which ends
                    // the parse. A value such as "3" becomes 3 and is written to both the ref
                    // argument and slot 0.
                    @operator = Conversions.ToInteger(InputFile.Value);
                    Parameter[0] = @operator;
                }

                else if (Operators.CompareString(attributeName, "pos", false) == 0 | Operators.CompareString(attributeName, "position", false) == 0)
                {
                    // Position, like height below, is stored as the raw attribute string with no
                    // conversion or range check.
                    Parameter[1] = InputFile.Value;
                }

                else if (Operators.CompareString(attributeName, "width", false) == 0)
                {

                    // An explicit width replaces the default with the attribute's string. Slot 2
                    // therefore holds the int 2 when the attribute is absent and a string when it
                    // is present.
                    Parameter[2] = InputFile.Value;

                }

                else if (Operators.CompareString(attributeName, "height", false) == 0 | Operators.CompareString(attributeName, "size", false) == 0)
                {
                    Parameter[3] = InputFile.Value;
                }

                else if (Operators.CompareString(attributeName, "hri", false) == 0 | Operators.CompareString(attributeName, "hriposition", false) == 0 | Operators.CompareString(attributeName, "datatype", false) == 0)
                {
                    // Printed-text placements (ABOVE, BELOW, TWICE) and data types (ALPHANUMERIC,
                    // BINARY) share slot 4 through these three aliases. The value 9 is the one
                    // that later turns off CP437 conversion of the text.
                    parseString = InputFile.Value.ToUpper();

                    // Upper-casing makes the value match case-insensitively: "below" and "2" both
                    // give 2, and "Binary" gives 9. DISABLED, ALPHANUMERIC and "0" all map to 0.
                    if (Operators.CompareString(parseString, "DISABLED", false) == 0 | Operators.CompareString(parseString, "ALPHANUMERIC", false) == 0 | Operators.CompareString(parseString, "0", false) == 0)
                    {
                        Parameter[4] = 0;

                    }

                    else if (Operators.CompareString(parseString, "ABOVE", false) == 0 | Operators.CompareString(parseString, "1", false) == 0)
                    {

                        Parameter[4] = 1;

                    }

                    else if (Operators.CompareString(parseString, "BELOW", false) == 0 | Operators.CompareString(parseString, "2", false) == 0)
                    {

                        Parameter[4] = 2;

                    }

                    else if (Operators.CompareString(parseString, "TWICE", false) == 0 | Operators.CompareString(parseString, "3", false) == 0)
                    {

                        Parameter[4] = 3;

                    }

                    else if (Operators.CompareString(parseString, "BINARY", false) == 0 | Operators.CompareString(parseString, "9", false) == 0)
                    {

                        Parameter[4] = 9;

                    }

                    else
                    {

                        // An unknown value is stored as the original, not upper-cased, string. For
                        // example "5" stays the string "5" rather than the int 5, so whatever
                        // reads slot 4 must accept both types.
                        Parameter[4] = InputFile.Value;

                    }

                }

                else if (Operators.CompareString(attributeName, "font", false) == 0 | Operators.CompareString(attributeName, "hrifont", false) == 0 | Operators.CompareString(attributeName, "errorcorrection", false) == 0)
                {

                    // Font letters and error-correction levels share slot 5. FONTA, A and LOW give
                    // 0; FONTB, B and MEDIUMLOW give 1; FONTC, C and MEDIUMHIGH give 2; only HIGH
                    // gives 3.
                    parseString = InputFile.Value.ToUpper();

                    if (Operators.CompareString(parseString, "FONTA", false) == 0 | Operators.CompareString(parseString, "A", false) == 0 | Operators.CompareString(parseString, "LOW", false) == 0)
                    {

                        Parameter[5] = 0;

                    }
                    else if (Operators.CompareString(parseString, "FONTB", false) == 0 | Operators.CompareString(parseString, "B", false) == 0 | Operators.CompareString(parseString, "MEDIUMLOW", false) == 0)
                    {

                        Parameter[5] = 1;

                    }
                    else if (Operators.CompareString(parseString, "FONTC", false) == 0 | Operators.CompareString(parseString, "C", false) == 0 | Operators.CompareString(parseString, "MEDIUMHIGH", false) == 0)
                    {

                        Parameter[5] = 2;

                    }
                    else if (Operators.CompareString(parseString, "HIGH", false) == 0)
                    {

                        Parameter[5] = 3;

                    }
                    else
                    {

                        Parameter[5] = InputFile.Value;

                    }

                }

                else if ((Operators.CompareString(attributeName, "tipo", false) == 0) || (Operators.CompareString(attributeName, "codetype", false) == 0))
                {

                    // Each type is accepted with or without its hyphen, so "ean-13" and "EAN13"
                    // both give 2. The numbers are not contiguous: 0 to 6 for the first seven
                    // types, 72 and 73 for CODE-93 and CODE-128, and 91 and 92 for QRCODE1 and
                    // QRCODE2.
                    parseString = InputFile.Value.ToUpper();


                    if (Operators.CompareString(parseString, "UPC-A", false) == 0 || Operators.CompareString(parseString, "UPCA", false) == 0)
                    {

                        Parameter[8] = 0;

                    }

                    else if (Operators.CompareString(parseString, "UPC-E", false) == 0 || Operators.CompareString(parseString, "UPCE", false) == 0)
                    {

                        Parameter[8] = 1;

                    }

                    else if (Operators.CompareString(parseString, "EAN-13", false) == 0 || Operators.CompareString(parseString, "EAN13", false) == 0)
                    {

                        Parameter[8] = 2;

                    }

                    else if (Operators.CompareString(parseString, "EAN-8", false) == 0 || Operators.CompareString(parseString, "EAN8", false) == 0)
                    {

                        Parameter[8] = 3;

                    }

                    else if (Operators.CompareString(parseString, "CODE-39", false) == 0 || Operators.CompareString(parseString, "CODE39", false) == 0)
                    {

                        Parameter[8] = 4;

                    }

                    else if (Operators.CompareString(parseString, "ITF", false)==0)
                    {

                        Parameter[8] = 5;

                    }

                    else if (Operators.CompareString(parseString, "CODABAR", false) == 0)
                    {

                        Parameter[8] = 6;

                    }

                    else if (Operators.CompareString(parseString, "CODE-93", false) == 0 || Operators.CompareString(parseString, "CODE93", false) == 0)
                    {

                        Parameter[8] = 72;

                    }

                    else if (Operators.CompareString(parseString, "CODE-128", false) == 0 || Operators.CompareString(parseString, "CODE128", false) == 0)
                    {

                        Parameter[8] = 73;

                    }

                    else if (Operators.CompareString(parseString, "QRCODE1", false) == 0)
                    {

                        Parameter[8] = 91;

                    }

                    else if (Operators.CompareString(parseString, "QRCODE2", false) == 0)
                    {

                        Parameter[8] = 92;

                    }

                    else
                    {

                        // An unrecognised type passes through as the original string. A numeric
                        // code such as "4" is therefore stored as the string "4", not matched to
                        // CODE-39.
                        Parameter[8] = InputFile.Value;

                    }

                }

                else if ((Operators.CompareString(attributeName, "text", false) == 0) || (Operators.CompareString(attributeName, "code", false) == 0))
                {

                    // The text is kept here and converted after all attributes are read, so the
                    // data-type attribute decides wherever it appears in the element.
                    textValue = InputFile.Value;

                }

            } // END WHILE Loop Reading attributes

            // When no text or code attribute was present, this block is skipped and slot 9 keeps
            // the caller's value.
            if (textValue != null)
            {
                // The text is converted only when the global code page 437 flag is set and slot 4
                // is not the integer 9. With datatype="BINARY", the text "é" is stored unchanged;
                // with datatype="0", it becomes the character from Chr(130).
                if (Conversions.ToBoolean(Operators.AndObject(Global.convertToFromCodePage437, Operators.CompareObjectNotEqual(Parameter[4], 9, false))))
                {

                    Parameter[9] = ConvertToCP437(textValue);

                }

                // I dati tipo binary vanno presi a caratteri cosi' come sono
                else
                {

                    Parameter[9] = textValue;

                }
            }


        } // parseBarCodeQRCodeParams_Xml

        // Parse bar code and QR code parameters from txt file


        private void parseBarCodeQRCodeParams_Txt(Object[] LineCommand, ref int @operator, ref Object[] Parameter)
        {
            // LineCommand holds the split line with fields at fixed indexes 1 to 8: operator,
            // position, width, height, HRI or data type, font or error correction, code type and
            // text. Index 0 is not read here. An array with fewer than nine entries throws
            // IndexOutOfRangeException, and a non-numeric operator throws in
            // Conversions.ToInteger.
            @operator = Conversions.ToInteger(LineCommand[1]);
            Parameter[0] = @operator;
            // RuntimeHelpers.GetObjectValue returns a copy of a boxed value type, so the slot does
            // not share a box with LineCommand. Strings are stored as they are.
            Parameter[1] = RuntimeHelpers.GetObjectValue(LineCommand[2]);
            // An empty width field falls back to the same default module width of 2 that the XML
            // parser uses, and any other text is kept as given. The field must not be null,
            // because ToString is called on it.
            if (Operators.CompareString(LineCommand[3].ToString(), "", false) == 0)
            {
                Parameter[2] = 2;
            }
            else
            {
                Parameter[2] = RuntimeHelpers.GetObjectValue(LineCommand[3]);
            }
            Parameter[3] = RuntimeHelpers.GetObjectValue(LineCommand[4]);

            // Check the HRI character position
            string ParseString = LineCommand[5].ToString().ToUpper();

            // Column 5 goes through the same HRI and data-type table as the XML parser: "Above"
            // gives 1, "9" gives 9, and anything else is stored as the column's original text.
            if (Operators.CompareString(ParseString, "DISABLED", false) == 0 | Operators.CompareString(ParseString, "ALPHANUMERIC", false) == 0 | Operators.CompareString(ParseString, "0", false) == 0)
            {

                Parameter[4] = 0;

            }

            else if (Operators.CompareString(ParseString, "ABOVE", false) == 0 | Operators.CompareString(ParseString, "1", false) == 0)
            {

                Parameter[4] = 1;

            }

            else if (Operators.CompareString(ParseString, "BELOW", false) == 0 | Operators.CompareString(ParseString, "2", false) == 0)
            {

                Parameter[4] = 2;

            }

            else if (Operators.CompareString(ParseString, "TWICE", false) == 0 | Operators.CompareString(ParseString, "3", false) == 0)
            {

                Parameter[4] = 3;

            }

            else if (Operators.CompareString(ParseString, "BINARY", false) == 0 | Operators.CompareString(ParseString, "9", false) == 0)
            {

                Parameter[4] = 9;

            }

            else
            {

                Parameter[4] = LineCommand[5].ToString();

            }
            // Checks the HRI and QR Code error correction font
            ParseString = LineCommand[6].ToString().ToUpper();

            // Column 6 uses the same font and error-correction mapping to 0 to 3, with the raw
            // text as the fallback.
            if (Operators.CompareString(ParseString, "FONTA", false) == 0 | Operators.CompareString(ParseString, "A", false) == 0 | Operators.CompareString(ParseString, "LOW", false) == 0)
            {

                Parameter[5] = 0;

            }
            else if (Operators.CompareString(ParseString, "FONTB", false) == 0 | Operators.CompareString(ParseString, "B", false) == 0 | Operators.CompareString(ParseString, "MEDIUMLOW", false) == 0)
            {

                Parameter[5] = 1;

            }
            else if (Operators.CompareString(ParseString, "FONTC", false) == 0 | Operators.CompareString(ParseString, "C", false) == 0 | Operators.CompareString(ParseString, "MEDIUMHIGH", false) == 0)
            {

                Parameter[5] = 2;

            }
            else if (Operators.CompareString(ParseString, "HIGH", false) == 0)
            {

                Parameter[5] = 3;

            }
            else
            {

                Parameter[5] = LineCommand[6].ToString();

            }

            // set UPC extended data
            Parameter[6] = "0";
            Parameter[7] = "0";

            // checks the bar codetype
            ParseString = LineCommand[7].ToString().ToUpper();

            // Column 7 uses the same code-type table as the XML parser, so "UPC-A" and "upca" give
            // 0 and "QRCODE2" gives 92.
            if (Operators.CompareString(ParseString, "UPC-A", false) == 0 || Operators.CompareString(ParseString, "UPCA", false) == 0)
            {

                Parameter[8] = 0;

            }

            else if (Operators.CompareString(ParseString, "UPC-E", false) == 0 || Operators.CompareString(ParseString, "UPCE", false) == 0)
            {

                Parameter[8] = 1;

            }

            else if (Operators.CompareString(ParseString, "EAN-13", false) == 0 || Operators.CompareString(ParseString, "EAN13", false) == 0)
            {

                Parameter[8] = 2;

            }

            else if (Operators.CompareString(ParseString, "EAN-8", false) == 0 || Operators.CompareString(ParseString, "EAN8", false) == 0)
            {

                Parameter[8] = 3;

            }

            else if (Operators.CompareString(ParseString, "CODE-39", false) == 0 || Operators.CompareString(ParseString, "CODE39", false) == 0)
            {

                Parameter[8] = 4;

            }

            else if (Operators.CompareString(ParseString, "ITF", false) == 0)
            {

                Parameter[8] = 5;

            }

            else if (Operators.CompareString(ParseString, "CODABAR", false) == 0)
            {

                Parameter[8] = 6;

            }

            else if (Operators.CompareString(ParseString, "CODE-93", false) == 0 || Operators.CompareString(ParseString, "CODE93", false) == 0)
            {

                Parameter[8] = 72;

            }

            else if (Operators.CompareString(ParseString, "CODE-128", false) == 0 || Operators.CompareString(ParseString, "CODE128", false) == 0)
            {

                Parameter[8] = 73;

            }
            else if (Operators.CompareString(ParseString, "QRCODE1", false) == 0)
            {

                Parameter[8] = 91;

            }

            else if (Operators.CompareString(ParseString, "QRCODE2", false) == 0)
            {

                Parameter[8] = 92;

            }

            else
            {

                // An unlisted type falls through as the column's original, not upper-cased, text.
                Parameter[8] = LineCommand[7].ToString();

            }

            // I dati tipo binary vanno presi a caratteri cosi' come sono
            if (Conversions.ToBoolean(Operators.AndObject(Global.convertToFromCodePage437, Operators.CompareObjectNotEqual(Parameter[4], 9, false))))
            {

                // Slot 4 was set from column 5 earlier in this call, so the binary check always
                // sees this line's own data type. Unlike the XML parser, this parser writes slot 9
                // on every call, converted or not.
                Parameter[9] = ConvertToCP437(Conversions.ToString(LineCommand[8]));

            }

            else
            {

                // With binary data, or with conversion turned off, the column value is kept
                // exactly as read.
                Parameter[9] = RuntimeHelpers.GetObjectValue(LineCommand[8]);

            }

        }
        #endregion
    }
}
