/*
 * Looks up transactions by sending a JSON request to the "Find" path under the injected base
 * address, returning the reply when its ResultCode equals ResponseCodes.OK and throwing
 * WebClientServiceFailedMethodException otherwise.
 */
using System;
using DrataLin.ServiceContracts;
using Calrevel.Web;

namespace Calrevel.Connect.DrataLin.ServiceProxy
{
   public class RestTransactionService : IRestTransactionService
   {
      private readonly Uri _transactionSvcUri;
      private readonly IJsonWebClient _jsonWebClient;

      public RestTransactionService(Uri transactionSvcUri, IJsonWebClient jsonWebClient)
      {
         _transactionSvcUri = transactionSvcUri;
         _jsonWebClient = jsonWebClient;
      }

      public FindTransactionResponse  Find(FindTransactionRequest request)
      {
         var response = MakeTransactionRequest<FindTransactionResponse>(RestTransactionUri.Find, request);

         if (response.ResultCode != ResponseCodes.OK)
         {
            // The code is cast to ResultCode to pick the exception's ResultCode constructor; the
            // message begins "Find failed with error code:".
            throw new WebClientServiceFailedMethodException(RestTransactionUri.Find, (ResultCode)response.ResultCode);
         }
          
         return response;
      }

      #region application-specific json methods

      private T MakeTransactionRequest<T>(string uri, Object request, string method = null)
      {
         // String concatenation again, so the base needs a trailing slash before "Find".
         return _jsonWebClient.MakeServiceRequest<T>(_transactionSvcUri + uri, request, method);
      }

      private static class RestTransactionUri
      {
         public const string Find = "Find";
      }

      #endregion
   }
}
