/*
 * Formats raw input against a mask and strips it back out again. In a mask, each flag character
 * from MASK_FLAGS marks an editable slot, and every other character is a literal that appears in
 * the output at its own index. applyMask builds a template filled with the prompt character,
 * writes the literals into it, and then fills the editable slots in order with input characters
 * that pass validateCharOnPosition. parseValueFromMask reverses this by dropping literal and
 * prompt characters, and replaceInMask edits a range of a string that is already masked. All three
 * rebuild the literal map from MaskOptions.Format on every call, so the service keeps no state
 * besides the fixed flag list.
 */
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Text.RegularExpressions;

namespace Infragistics.Controls.Inputs
{
    // Temporary class for structuring the maskOptions parameter.
    internal class MaskOptions
    {
        /// <summary>
        /// Mask string; each character is either a flag from MASK_FLAGS or a literal kept at that
        /// index.
        /// </summary>
        public string Format { get; set; }
        /// <summary>
        /// Placeholder written into unfilled editable slots; the index arithmetic in replaceCharAt
        /// keeps output positions lined up with the mask only when this is a single character.
        /// </summary>
        public string PromptChar { get; set; }
    }

    // Temporary class for structuring the replaceInMask parameter.
    internal class Replaced
    {
        /// <summary>
        /// Masked string after the edit.
        /// </summary>
        public string Value { get; set; }
        /// <summary>
        /// Index just past the last typed character that was consumed, or the start index when none
        /// was.
        /// </summary>
        public int End { get; set; }
    }

    internal class MaskParsingService
    {
        /// <summary>
        /// Characters that mark editable slots; any mask character outside this list is a literal,
        /// and validateCharOnPosition has one case for each of them.
        /// </summary>
        private static readonly List<char> MASK_FLAGS = new List<char>
            { 'C', '&', 'a', 'A', '?', 'L', '9', '0', '#' };

        // Method that returns the masked input value as string.
        public string applyMask(string inputVal, MaskOptions maskOptions)
        {
            // Output template: one prompt character per mask position, then literals written over
            // their positions. Example: mask "(000)" with prompt "_" gives "(___)".
            string val = "";
            string value = "";
            string mask = maskOptions.Format;
            Dictionary<int, string> literalsDictionary = this.getMaskLiterals(mask);
            List<int> literals = new List<int>(literalsDictionary.Keys);
            List<int> nonLiteralIndices = this.getNonLiteralIndices(mask, literals);
            List<string> literalValues = new List<string>(literalsDictionary.Values);

            // A null input is treated like an empty one and yields the bare template.
            if (inputVal != null)
            {
                value = inputVal.ToString();
            }

            for (int i = 0; i < mask.Length; i++)
            {
                val += maskOptions.PromptChar;
            }

            foreach (KeyValuePair<int, string> literalPair in literalsDictionary)
            {
                val = this.replaceCharAt(val, literalPair.Key, literalPair.Value);
            }

            if (value == "")
            {
                return val;
            }

            // Input characters equal to any mask literal are dropped wherever they occur, so input
            // that already contains literals, such as "(12)", still lines up with the editable
            // slots.
            List<string> nonLiteralValues = this.getNonLiteralValues(value, literalValues);

            // The i-th remaining input character goes to the i-th editable slot. A character that
            // fails that slot's rule becomes the prompt character instead of being removed, so
            // later characters keep their slots. Example: mask "(000)" with input "1a2" gives
            // ["1","_","2"] and the result "(1_2)".
            for (int i = 0; i < nonLiteralValues.Count && i < nonLiteralIndices.Count; i++)
            {
                string ch = nonLiteralValues[i];

                if (!this.validateCharOnPosition(ch, nonLiteralIndices[i], mask) && ch != maskOptions.PromptChar)
                {
                    nonLiteralValues[i] = maskOptions.PromptChar;
                }
            }

            // Characters beyond the number of editable slots are discarded, so the fill loop below
            // cannot index past nonLiteralIndices.
            if (nonLiteralValues.Count > nonLiteralIndices.Count)
            {
                nonLiteralValues.RemoveRange(nonLiteralIndices.Count, nonLiteralValues.Count - nonLiteralIndices.Count);
            }

            int n = 0;

            foreach (string character in nonLiteralValues)
            {
                val = this.replaceCharAt(val, nonLiteralIndices[n++], character);
            }

            return val;
        }

        // Method that returns the unmasked input value as string.
        public string parseValueFromMask(string maskedValue, MaskOptions maskOptions)
        {
            string val = "";
            string mask = maskOptions.Format;
            Dictionary<int, string> dictionary = this.getMaskLiterals(mask);
            // Set of literal characters; a literal repeated in the mask collapses to one entry.
            HashSet<string> hashSet = new HashSet<string>();

            foreach (string literal in dictionary.Values)
            {
                hashSet.Add(literal);
            }

            // Every character equal to a literal or to the prompt character is dropped regardless
            // of position, and the rest are concatenated. Example: "(1_2)" with mask "(000)" and
            // prompt "_" gives "12". A typed character that happens to equal a literal or the
            // prompt is dropped as well.
            for (int i = 0; i < maskedValue.Length; i++)
            {
                string ch = maskedValue[i].ToString();

                if (!hashSet.Contains(ch) && ch != maskOptions.PromptChar)
                {
                    val += ch;
                }
            }

            return val;
        }

        // Method that returns the prompt char replaced in range with the typed characters.
        public Replaced replaceInMask(string maskedValue, string value, MaskOptions maskOptions, int start, int end)
        {
            Dictionary<int, string> literals = this.getMaskLiterals(maskOptions.Format);
            // Typed characters in order, used as a queue: each is removed from the front once it
            // is written or matched to a literal.
            ObservableCollection<string> chars = new ObservableCollection<string>();

            for (int i = 0; i < value.Length; i++)
            {
                chars.Add(value[i].ToString());
            }

            // Stays at start when nothing is consumed.
            int end1 = start;
            // Clamping keeps the cleared range inside the masked string.
            end = System.Math.Min(end, maskedValue.Length);

            // Covers the selected range and keeps going past end while typed characters remain, so
            // input longer than the selection overwrites the following slots.
            for (int i = start; i < end || (chars.Count > 0 && i < maskedValue.Length); i++)
            {
                if (literals.ContainsKey(i))
                {
                    // A literal slot is never overwritten. A typed character equal to the literal
                    // is consumed, so "(12" typed at 0 into "(___)" gives "(12_)". Any other
                    // character is kept for the next editable slot.
                    if (chars.Count > 0 && chars[0] == maskedValue[i].ToString())
                    {
                        end1 = i + 1;
                        chars.RemoveAt(0);
                    }
                }
                else
                {
                    // The first typed character that fails this slot's rule ends the whole edit,
                    // leaving this slot and everything after it unchanged; a typed prompt
                    // character is accepted as a blank.
                    if (chars.Count > 0 && chars[0] != null && !this.validateCharOnPosition(chars[0].ToString(), i, maskOptions.Format) && chars[0].ToString() != maskOptions.PromptChar)
                    {
                        break;
                    }

                    // Once the typed characters run out, the rest of the range is reset to the
                    // prompt character. Example: "(12_)" with value "", start 1 and end 3 gives
                    // "(___)" with End 1; "(___)" with value "12", start 1 and end 1 gives "(12_)"
                    // with End 3.
                    string ch = maskOptions.PromptChar;

                    if (chars.Count > 0)
                    {
                        end1 = i + 1;
                        ch = chars[0];
                        chars.RemoveAt(0);
                    }

                    maskedValue = this.replaceCharAt(maskedValue, i, ch);
                }
            }

            return new Replaced { Value = maskedValue, End = end1 };
        }

        /// <summary>
        /// Replaces the single character at index with the whole character string; index must lie
        /// inside strValue or Substring throws, and a null string yields null.
        /// </summary>
        public string replaceCharAt(string strValue, int index, string character)
        {
            if (strValue != null)
            {
                return strValue.Substring(0, index) + character + strValue.Substring(index + 1);
            }

            return null;
        }

        /// <summary>
        /// IsMatch succeeds if the pattern matches anywhere in val, so in longer input a single
        /// matching character is enough.
        /// </summary>
        private bool Test(Regex r, string val)
        {
            return r.IsMatch(val);
        }

        // Check if the inputted character corresponds to the passed mask character.
        private bool validateCharOnPosition(string inputChar, int position, string mask)
        {
            Regex regex;
            // The letter classes cover a-z, A-Z and the ranges U+00C0 to U+1FFF and U+2C00 to
            // U+D7FF; the "Only" variants leave out \d, and the "all" variants add the space.
            string alpha = @"[\d\u00C0-\u1FFF\u2C00-\uD7FFa-zA-Z]";
            string all = @"[\d\u00C0-\u1FFF\u2C00-\uD7FFa-zA-Z\u0020]";
            string alphaOnly = @"[\u00C0-\u1FFF\u2C00-\uD7FFa-zA-Z]";
            string allOnly = @"[\u00C0-\u1FFF\u2C00-\uD7FFa-zA-Z\u0020]";
            string numeric = @"[\d]";
            string numericSpace = @"[\d\u0020]";
            string numericSpecial = @"[\d-\+\s]";
            // The rule is chosen by the mask character at position; a character that is not a flag
            // falls to default and is rejected.
            switch (mask[position])
            {
                case 'C':
                    return inputChar != ""; // any character
                case '&':
                    regex = new Regex(@"[\u0020]");
                    return !this.Test(regex, inputChar); // any character except space
                case 'a':
                    regex = new Regex(all);
                    return this.Test(regex, inputChar); // alphanumeric and space
                case 'A':
                    regex = new Regex(alpha);
                    return this.Test(regex, inputChar); // alphanumeric only
                case '?':
                    regex = new Regex(allOnly);
                    return this.Test(regex, inputChar); // space and alphabetical only
                case 'L':
                    regex = new Regex(alphaOnly);
                    return this.Test(regex, inputChar); // alphabetical only
                case '0':
                    regex = new Regex(numeric);
                    return this.Test(regex, inputChar); // numeric only
                case '9':
                    regex = new Regex(numericSpace);
                    return this.Test(regex, inputChar); // numeric and space
                case '#':
                    regex = new Regex(numericSpecial);
                    return this.Test(regex, inputChar); // numeric, whitespace, plus and minus
                default:
                    return false;
            }
        }

        // Populate the dictionary with [mask index -> character] pairs the mask literals
        // Example: "+3(999) 999-9999" -> {0 -> '+', 1 -> '3', 2 -> '(', 6 -> ')', 7 -> ' ', 11 -> '-'}
        private Dictionary<int, string> getMaskLiterals(string mask)
        {
            Dictionary<int, string> literalsDictionary = new Dictionary<int, string> { };

            for (int i = 0; i < mask.Length; i++)
            {
                char ch = mask[i];

                // Any character not in MASK_FLAGS is a literal, so the map holds each literal
                // position exactly once.
                if (!MASK_FLAGS.Contains(ch))
                {
                    literalsDictionary.Add(i, ch.ToString());
                }
            }

            return literalsDictionary;
        }

        // Populate a list with indices of all the non-literal elements from the mask
        // Example: "+3(999) 999-9999" -> [3, 4, 5, 8, 9, 10, 12, 13, 14, 15]
        private List<int> getNonLiteralIndices(string mask, List<int> literalKeys)
        {
            // Complement of the literal positions in ascending order; its length is the number of
            // editable slots that applyMask fills.
            List<int> nonLiteralIndices = new List<int>();

            for (int i = 0; i < mask.Length; i++)
            {
                if (!literalKeys.Contains(i))
                {
                    nonLiteralIndices.Add(i);
                }
            }

            return nonLiteralIndices;
        }

        // Populate a list with all the user's input characters (excluding literals)
        private List<string> getNonLiteralValues(string value, List<string> literalValues)
        {
            List<string> nonLiteralValues = new List<string>();

            for (int i = 0; i < value.Length; i++)
            {
                string ch = value[i].ToString();
                if (!literalValues.Contains(ch))
                {
                    literalValues.Remove(ch);
                    nonLiteralValues.Add(ch);
                }
            }

            return nonLiteralValues;
        }
    }
}
