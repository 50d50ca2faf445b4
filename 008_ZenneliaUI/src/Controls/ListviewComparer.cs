using System;
using System.Collections;
using System.Windows.Forms;


namespace Zennelia.UI.Controls
{
    internal class ListViewComparer : IComparer
    {
        private int _col;

        public ListViewComparer()
        {
        }

        public int Compare (object x, object y)
        {
            string sx = ((ListViewItem) x).SubItems[_col].Text;
            string sy = ((ListViewItem) y).SubItems[_col].Text;
            return NatCompare (sx, sy);
        }

        private int NatCompare (string s1, string s2)
        {
            if (s1 == null && s2 == null) return 0;
            if (s1 == null) return -1;
            if (s2 == null) return  1;

            int p1 = 0;
            int p2 = 0;

            int l1 = s1.Length;
            int l2 = s2.Length;
            if (l1 == 0 && l2 == 0) return 0;
            if (l1 == 0) return -1;
            if (l2 == 0) return 1;

            bool minus1 = l1 > 1 && s1[0] == '-' && char.IsDigit(s1[1]);
            bool minus2 = l2 > 1 && s2[0] == '-' && char.IsDigit(s2[1]);

            int result = 0;
            do {
                //find anything but spaces, quotes
                int end1 = 0;
                while (" '\"".IndexOf(s1[p1 + end1]) != -1 && p1 + end1 < l1 - 1) end1++;							//Check for spaces/quotes
                int end2 = 0;
                while (" '\"".IndexOf(s2[p2 + end2]) != -1 && p2 + end2 < l2 - 1) end2++;							//Check for spaces/quotes.

                if (result == 0) result = end1 - end2;

                if (result == 0 && end1 == end2) {
                    //do a char by char comparison
                    for (int p = 0; p < end1; p++) {
                        int r = s1[p1 + p].CompareTo(s2[p2 + p]);
                        if (r != 0) { result = r; break; }
                    }
                }
                p1 += end1;
                p2 += end2;

                char ch1 = s1[p1];
                char ch2 = s2[p2];
                bool digit1 = char.IsDigit(ch1) || (p1 == 0 && minus1);
                bool digit2 = char.IsDigit(ch2) || (p2 == 0 && minus2);
                if (!(digit1 && digit2)) {
                    if (p1 == 0 && minus1) ch1 = '0';
                    if (p2 == 0 && minus2) ch2 = '0';
                    int r = string.Compare(ch1.ToString(), ch2.ToString(), StringComparison.CurrentCultureIgnoreCase);	//Case insensitive.
                    if (r != 0) return r;
                    if (result == 0 && ch1 < ch2) result = -1;														//If result is 0, update it. (can only be set once)
                    if (result == 0 && ch1 > ch2) result = 1;													    //If result is 0, update it. (can only be set once)
                }
                else {
                    int start1 = p1 + 1;																			//P1 is set when the number begins.
                    while (start1 < l1 && char.IsDigit(s1[start1])) start1++;                                       //Skip until not a digit anymore.
                    start1--;																						//And roll back once.

                    int start2 = p2 + 1;																			//P2 is set when the number begins.
                    while (start2 < l2 && char.IsDigit(s2[start2])) start2++;                                       //Skip until not a digit anymore.
                    start2--;																						//And roll back once.

                    int e1 = start1;																				//Set it to start. (if numbers aren't of the same size)
                    int e2 = start2;																				//Set it to start. (if numbers aren't of the same size)
                    int zeroes1 = 0;																				//Count the leading zeroes.
                    int zeroes2 = 0;
                    int r2 = 0;
                    int sig = (p1 == 0 && (minus1 || minus2)) ? -1 : 1;												//sig is -1 if we are at the first digit of the number and a minus is found.
                    
                    do {
                        ch1 = (e1 >= 0) ? s1[e1] : '0';
                        ch2 = (e2 >= 0) ? s2[e2] : '0';
                        if (e1 < p1 || ch1 == '-') ch1 = '0';
                        if (e2 < p2 || ch2 == '-') ch2 = '0';
                        int r3 = ch1.CompareTo(ch2);
                        if (r3 != 0) r2 = r3 * sig;
                        if (ch1 == '0') zeroes1++; else zeroes1 = 0;
                        if (ch2 == '0') zeroes2++; else zeroes2 = 0;
                        e1--;
                        e2--;
                    } while (e1 >= p1 || e2 >= p2);

                    if (sig == -1) {
                        if (minus1 ^ minus2) {
                            if (minus1) return -1;
                            return 1;
                        }
                    }

                    if (r2 != 0) return r2;
                    if (result == 0 && zeroes1 > zeroes2) result = -1;										    //Result is also 0. (so if numbers are identical, but one has zeroes before
                    if (result == 0 && zeroes1 < zeroes2) result = 1;												//the first real digit, use it.)
                    p1 = start1;
                    p2 = start2;
                }
                
                p1++;
                p2++;
            } while (p1 < l1 && p2 < l2);

            if (p1 < l1) return 1;
            if (p2 < l2) return -1;
            return result;
        }
    }
}
