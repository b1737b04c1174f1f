/*
 * Orders AdsNotificationSettings by mode, then CycleTime, then MaxDelay, stopping at the first
 * field that differs and returning 0 when all three match. Settings where x is Cyclic and y uses
 * another mode compare greater, and with an ascending sort the greater settings end up last.
 */
using System.Collections.Generic;

namespace TwinCAT.Ads.TypeSystem
{
    /// <summary>
    /// Compares notification settings by their priority.
    /// </summary>
    internal class AdsNotificationSettingsPriorityComparer : IComparer<AdsNotificationSettings>
    {
        public AdsNotificationSettingsPriorityComparer()
        {
        }

        public int Compare(AdsNotificationSettings x, AdsNotificationSettings y)
        {
            if (x.NotificationMode != y.NotificationMode)
            {
                if (x.NotificationMode == AdsTransMode.Cyclic)
                    return 1;

                return -1;
            }

            if (x.CycleTime != y.CycleTime)
            {
                // The order is inverted: x with CycleTime 10 against y with 100 returns 1, so the
                // shorter cycle compares greater.
                if (x.CycleTime < y.CycleTime)
                    return 1;

                return -1;
            }

            if (x.MaxDelay != y.MaxDelay)
            {
                if (x.MaxDelay < y.MaxDelay)
                    return 1;

                return -1;
            }

            return 0;
        }
    }
}
