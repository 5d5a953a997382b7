/*
 * Carries a failed backend call as an exception whose message names the endpoint path and the
 * returned code; the constructors differ only in whether the code comes as a ResultCode, an int,
 * or a Response's Result.
 */
using System;
using DrataLin.ServiceContracts;

namespace Calrevel.Connect.DrataLin.ServiceProxy
{
    public class WebClientServiceFailedMethodException : Exception
    {
        public WebClientServiceFailedMethodException(string ticketingServiceMethod, ResultCode resultCode)
            : base(String.Format("{0} failed with error code: {1}.",
                                             ticketingServiceMethod, resultCode))
        {
        }

        public WebClientServiceFailedMethodException(string ticketingServiceMethod, int resultCode)
            : base(String.Format("{0} failed with error code: {1}.",
                                             ticketingServiceMethod, resultCode))
        {
        }

        /// <summary>
        /// A null failedResponse throws NullReferenceException while reading Result.
        /// </summary>
        public WebClientServiceFailedMethodException(string ticketingServiceMethod, Response failedResponse)
            :this(ticketingServiceMethod, failedResponse.Result)
        {
        }
    }
}
