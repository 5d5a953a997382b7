/*
 * Declares a transaction search that takes a request and returns its response.
 */
using DrataLin.ServiceContracts;

namespace Calrevel.Connect.DrataLin.ServiceProxy
{
   public interface IRestTransactionService
   {
      FindTransactionResponse Find(FindTransactionRequest request);

   }
}
