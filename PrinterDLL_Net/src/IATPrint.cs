/*
 * Callback contract that lets Printer hand a form the four MSR strings it reads.
 */
using System;

namespace PrinterDLL_Net
{
    public interface IATPrint
    {
        void GetMSRData(String MSR1, String MSR2, String MSR3, String MSRJIS4);
    }
}
